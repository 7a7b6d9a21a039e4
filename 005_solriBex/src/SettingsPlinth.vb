Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics

''' <summary>
''' Dialog form that edits the base settings of the active entry in cabParameterList. Load fills
''' listSettings and the grid from that entry. Entering a cell rebuilds a small sample scene for the
''' selected setting and shows its help text. Save writes every grid row back to the entry and
''' redraws the cabinet. Cancel closes without writing. Grid rows and settings are matched by
''' caption, not by row index, so the order of entries in listSettings is the contract between
''' filling, saving and previewing.
''' </summary>
Public Class SettingsPlinth
    ''' <summary>
    ''' One entry per setting, in a fixed order built by fillList. fillParameter and drawCabinet
    ''' address entries by position (0 to 30), so inserting or reordering an entry shifts every
    ''' later case in both Select blocks.
    ''' </summary>
    Public listSettings As New List(Of dataSettings)
    ''' <summary>
    ''' Sized to the full length of listSettings in fillList. fillList fills it in visible-row
    ''' order. drawCabinet writes into it by list position whenever a cell is entered.
    ''' </summary>
    Dim valListOfSettings() As Object
    ''' <summary>
    ''' Set to the number of entries in listSettings, blank entries included, so it can exceed the
    ''' number of grid rows.
    ''' </summary>
    Dim maxRows As Integer
    Dim minCabinetRow As Integer

    ''' <summary>
    ''' The designer controls must exist before the viewport can be configured, so
    ''' InitializeComponent has to run first.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If INI.Lesen("Display", "Antialiasing", iniTelteDex) = "0" Then ViewportLayout1.AskForAntiAliasing = False Else ViewportLayout1.AskForAntiAliasing = True
        ' Only an exact "0" turns antialiasing or hardware acceleration off. Any other text read
        ' from the INI file leaves them on.
        If INI.Lesen("Display", "HWAcceleration", iniTelteDex) = "0" Then ViewportLayout1.AskForHardwareAcceleration = False Else ViewportLayout1.AskForHardwareAcceleration = True
        ' The reverse rule applies here: DirectX is chosen only for an exact "1", and every other
        ' value falls back to OpenGL.
        If INI.Lesen("Display", "DirectX", iniTelteDex) = "1" Then
            ViewportLayout1.Renderer = rendererType.DirectX
        Else
            ViewportLayout1.Renderer = rendererType.OpenGL
        End If

        ViewportLayout1.Unlock("YOUR-EYESHOT-LICENSE-KEY")

    End Sub

    ''' <summary>
    ''' Runs its own setup before MyBase.OnLoad. That call raises Load and so reaches Settings_Load
    ''' and fillList. The grid columns and viewport are therefore ready before any rows are added.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' The control and its graphics context are forced into existence here, so the material and
        ' display settings below apply to a live viewport.
        ViewportLayout1.CreateControl()
        ViewportLayout1.CreateGraphics()
        ' The texture is loaded from the path in TelteDex2017.texturPathAhorn1 each time the dialog
        ' opens. A missing file throws here, before the grid is filled.
        Dim mat As New Material("MatHolz", System.Drawing.Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(System.Drawing.Image.FromFile(TelteDex2017.texturPathAhorn1, True), Bitmap))
        ' 8 * 0.0001 gives a density of 0.0008.
        mat.Density = 8 * 0.0001
        ViewportLayout1.Materials.Add(mat)

        ' Edges, shadows, reflections and silhouettes are switched off. The preview then shows
        ' plain coloured boxes in which the red highlight and the translucent dimmed parts stay
        ' readable.
        ViewportLayout1.Shaded.ShowEdges = False
        ViewportLayout1.Shaded.ShadowMode = shadowType.None
        ViewportLayout1.Rendered.PlanarReflections = False
        ViewportLayout1.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.None
        ViewportLayout1.UseShaders = True

        ' The scene starts empty, without grid or origin marker. drawCabinet clears and rebuilds
        ' it on every cell entry anyway.
        ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        ViewportLayout1.ActiveViewport.Grid.Visible = False
        ViewportLayout1.Entities.Clear()

        ' Provisional title. fillList overwrites it with the cabinet number and name once Load
        ' runs.
        Me.Text = useLanguage.ButtonItem84_Settings & " - " & nameSockel
        ButtonX2.Text = useLanguage.SettingVerticalAbbrechenLanguage
        ButtonX1.Text = useLanguage.SettingVerticalSichernLanguage

        ' For this customer mode the designer columns are replaced by two plain columns. Every
        ' later access goes through column index 0 (caption) and 1 (value), so exactly two columns
        ' in this order must remain.
        If startPelraToCustomer = True Then
            DataGridView1.Columns.Clear()
            DataGridView1.Columns.Add("", "Beschreibung")
            DataGridView1.Columns.Add("", "Wert")
        End If

        ' Raises the Load event, which fills the grid. Moving this call to the top would fill the
        ' rows before the columns above are rebuilt.
        MyBase.OnLoad(e)   ' MyBase.OnLoad
    End Sub

    ''' <summary>
    ''' Copies the active cabinet's base values into listSettings and then into the grid. It also
    ''' sets the help text and the valListOfSettings snapshot.
    ''' </summary>
    Private Sub fillList()
        ' Addition binds tighter than &, so the zero-based index is shown one-based. For example,
        ' cabParameterActive = 0 and cabName "A" give "... (1 - A)".
        Me.Text = useLanguage.ButtonItem84_Settings & " - " & nameSockel & " (" & cabParameterActive + 1 & " - " & cabParameterList(cabParameterActive).cabName & ")"

        ' Cleared first because the list is rebuilt from scratch. Indexes 0 to 30 must end up at
        ' the same positions on every call.
        listSettings.Clear()
        ' Entries 0 to 4 are numeric distances. Entries 5 to 8, 9 and 14 to 17 are on/off flags
        ' read back with Val. Keep this order in step with the cases in fillParameter and
        ' drawCabinet.
        listSettings.Add(New dataSettings(SettingsPlinth_HeightConst, My.Resources.flag_germany, SettingsPlinth_HeightHilfe1Const, cabParameterList(cabParameterActive).cabPlinthHeight))
        listSettings.Add(New dataSettings(SettingsPlinth_DistLeftConst, My.Resources.flag_germany, SettingsPlinth_DistLeftHilfe1Const, cabParameterList(cabParameterActive).cabPlinthOffsetLeft))
        listSettings.Add(New dataSettings(SettingsPlinth_DistRightConst, My.Resources.flag_germany, SettingsPlinth_DistRightHilfe1Const, cabParameterList(cabParameterActive).cabPlinthOffsetRight))
        listSettings.Add(New dataSettings(SettingsPlinth_DistFrontConst, My.Resources.flag_germany, SettingsPlinth_DistFrontHilfe1Const, cabParameterList(cabParameterActive).cabPlinthOffsetFront))
        listSettings.Add(New dataSettings(SettingsPlinth_DistBackConst, My.Resources.flag_germany, SettingsPlinth_DistBackHilfe1Const, cabParameterList(cabParameterActive).cabPlinthOffsetBack))
        listSettings.Add(New dataSettings(SettingsPlinth_PartLeftConst, My.Resources.flag_germany, SettingsPlinth_PartLeftHilfe1Const, cabParameterList(cabParameterActive).cabPlinthPanelLeft))
        listSettings.Add(New dataSettings(SettingsPlinth_PartRightConst, My.Resources.flag_germany, SettingsPlinth_PartRightHilfe1Const, cabParameterList(cabParameterActive).cabPlinthPanelRight))
        listSettings.Add(New dataSettings(SettingsPlinth_PartFrontConst, My.Resources.flag_germany, SettingsPlinth_PartFrontHilfe1Const, cabParameterList(cabParameterActive).cabPlinthPanelFront))
        ' When cabPlinthType is 5, the back panel shows "2" regardless of cabPlinthPanelBack.
        ' fillParameter maps "2" back to type 5, so an unchanged value survives a save.
        If cabParameterList(cabParameterActive).cabPlinthType = 5 Then
            listSettings.Add(New dataSettings(SettingsPlinth_PartBackConst, My.Resources.flag_germany, SettingsPlinth_PartBackHilfe1Const, "2"))
        Else
            listSettings.Add(New dataSettings(SettingsPlinth_PartBackConst, My.Resources.flag_germany, SettingsPlinth_PartBackHilfe1Const, cabParameterList(cabParameterActive).cabPlinthPanelBack))
        End If
        listSettings.Add(New dataSettings(SettingsPlinthlegsConst, My.Resources.flag_germany, SettingsPlinthlegsHilfe1Const, cabParameterList(cabParameterActive).cabPlinthLegs))
        listSettings.Add(New dataSettings(SettingsPlinthleg_DistLeftConst, My.Resources.flag_germany, SettingsPlinthleg_DistLeftHilfe1Const, cabParameterList(cabParameterActive).cabPlinthLegOffsetLeft))
        listSettings.Add(New dataSettings(SettingsPlinthleg_DistRightConst, My.Resources.flag_germany, SettingsPlinthleg_DistRightHilfe1Const, cabParameterList(cabParameterActive).cabPlinthLegOffsetRight))
        listSettings.Add(New dataSettings(SettingsPlinthleg_DistFrontConst, My.Resources.flag_germany, SettingsPlinthleg_DistFrontHilfe1Const, cabParameterList(cabParameterActive).cabPlinthLegOffsetFront))
        listSettings.Add(New dataSettings(SettingsPlinthleg_DistBackConst, My.Resources.flag_germany, SettingsPlinthleg_DistBackHilfe1Const, cabParameterList(cabParameterActive).cabPlinthLegOffsetBack))
        listSettings.Add(New dataSettings(SettingsPlinthleg_FrontLeftConst, My.Resources.flag_germany, SettingsPlinthleg_FrontLeftHilfe1Const, cabParameterList(cabParameterActive).cabPlinthLegsFrontLeft))
        listSettings.Add(New dataSettings(SettingsPlinthleg_FrontRightConst, My.Resources.flag_germany, SettingsPlinthleg_FrontRightHilfe1Const, cabParameterList(cabParameterActive).cabPlinthLegsFrontRight))
        listSettings.Add(New dataSettings(SettingsPlinthleg_BackRightConst, My.Resources.flag_germany, SettingsPlinthleg_BackRightHilfe1Const, cabParameterList(cabParameterActive).cabPlinthLegsBackRight))
        listSettings.Add(New dataSettings(SettingsPlinthleg_BackLeftConst, My.Resources.flag_germany, SettingsPlinthleg_BackLeftHilfe1Const, cabParameterList(cabParameterActive).cabPlinthLegsBackLeft))
        listSettings.Add(New dataSettings(SettingsPlinthleg_CenterFromConst, My.Resources.flag_germany, SettingsPlinthleg_CenterFromHilfe1Const & ControlChars.NewLine & SettingsPlinthleg_CenterFromHilfe2Const, cabParameterList(cabParameterActive).cabPlinthLegsCenterFrom))
        listSettings.Add(New dataSettings(SettingsPlinthleg_DistMSConst, My.Resources.flag_germany, SettingsPlinthleg_DistMSHilfe1Const, cabParameterList(cabParameterActive).cabPlinthLegsDistMS))
        ' Two flags are folded into one cell: both true gives "2", only cabPlinthLegsUnderVertical
        ' gives "1", and anything else gives "0". fillParameter reverses this mapping.
        If cabParameterList(cabParameterActive).cabPlinthLegsUnderVertical And cabParameterList(cabParameterActive).cabPlinthLegsUnderVerticalLR Then
            listSettings.Add(New dataSettings(SettingsPlinthleg_LegUnderVerticalConst, My.Resources.flag_germany, SettingsPlinthleg_LegUnderVerticalConst & ControlChars.NewLine & SettingsPlinthleg_LegUnderVerticalHilfe1Const & ControlChars.NewLine & SettingsPlinthleg_LegUnderVerticalHilfe2Const & ControlChars.NewLine & SettingsPlinthleg_LegUnderVerticalHilfe3Const, "2"))
        ElseIf cabParameterList(cabParameterActive).cabPlinthLegsUnderVertical And cabParameterList(cabParameterActive).cabPlinthLegsUnderVerticalLR = False Then
            listSettings.Add(New dataSettings(SettingsPlinthleg_LegUnderVerticalConst, My.Resources.flag_germany, SettingsPlinthleg_LegUnderVerticalConst & ControlChars.NewLine & SettingsPlinthleg_LegUnderVerticalHilfe1Const & ControlChars.NewLine & SettingsPlinthleg_LegUnderVerticalHilfe2Const & ControlChars.NewLine & SettingsPlinthleg_LegUnderVerticalHilfe3Const, "1"))
        Else
            listSettings.Add(New dataSettings(SettingsPlinthleg_LegUnderVerticalConst, My.Resources.flag_germany, SettingsPlinthleg_LegUnderVerticalConst & ControlChars.NewLine & SettingsPlinthleg_LegUnderVerticalHilfe1Const & ControlChars.NewLine & SettingsPlinthleg_LegUnderVerticalHilfe2Const & ControlChars.NewLine & SettingsPlinthleg_LegUnderVerticalHilfe3Const, "0"))
        End If

        ' The flag is written as the text "1" or "0" directly, so it bypasses the True/False
        ' conversion in the row loop.
        If cabParameterList(cabParameterActive).cabPlinthConnectorsTop = True Then
            listSettings.Add(New dataSettings(SettingsPlinthConnectorsTopConst, My.Resources.flag_germany, SettingsPlinthConnectorsTopHilfe1Const, "1"))
        Else
            listSettings.Add(New dataSettings(SettingsPlinthConnectorsTopConst, My.Resources.flag_germany, SettingsPlinthConnectorsTopHilfe1Const, "0"))
        End If
        listSettings.Add(New dataSettings(SettingsPlinthDistBottomConst, My.Resources.flag_germany, SettingsPlinthDistBottomHilfe1Const & ControlChars.NewLine & useLanguage.DraggingPlinthHelp1, cabParameterList(cabParameterActive).cabPlinthDistBottom))
        ' A non-empty saved text wins over the numeric value. The user then sees the maximum
        ' distance exactly as last typed instead of a reformatted number.
        If cabParameterList(cabParameterActive).cabPlinthMaxDistBetweenStr <> "" Then
            listSettings.Add(New dataSettings(SettingsPlinthMaxDistConst, My.Resources.flag_germany, SettingsPlinthMaxDistHilfe1Const, cabParameterList(cabParameterActive).cabPlinthMaxDistBetweenStr))
        Else
            listSettings.Add(New dataSettings(SettingsPlinthMaxDistConst, My.Resources.flag_germany, SettingsPlinthMaxDistHilfe1Const, cabParameterList(cabParameterActive).cabPlinthMaxDistBetween))
        End If
        ' The mitre row exists only when checkVersionOK(202316) passes. Otherwise a blank entry is
        ' added so that entry 24 stays at its position.
        If cabParameterList(cabParameterActive).cabPlinthMitre And cabMath.checkVersionOK(202316) Then
            listSettings.Add(New dataSettings(useLanguage.gehrung, My.Resources.flag_germany, "1 = " & useLanguage.gehrung, "1"))
        ElseIf cabMath.checkVersionOK(202316) Then
            listSettings.Add(New dataSettings(useLanguage.gehrung, My.Resources.flag_germany, "1 = " & useLanguage.gehrung, "0"))
        Else
            ' A blank caption keeps the list length and later positions fixed. The row loop below
            ' skips it, so no grid row is created.
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
        End If
        ' Each of these gated blocks adds exactly two entries either way. This keeps positions 25
        ' to 30 stable whether or not the check passes.
        If cabMath.checkVersionOK(202349) Then
            listSettings.Add(New dataSettings(useLanguage.labelOverlapRightSideBackLanguage, My.Resources.flag_germany, useLanguage.labelOverlapRightSideBackLanguage, cabParameterList(cabParameterActive).cabPlinthRightOverlapBack))
            listSettings.Add(New dataSettings(useLanguage.labelOverlapLeftSideBackLanguage, My.Resources.flag_germany, useLanguage.labelOverlapLeftSideBackLanguage, cabParameterList(cabParameterActive).cabPlinthLeftOverlapBack))
        Else
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
        End If
        If cabMath.checkVersionOK(202511) Then
            ' Caption and help text are identical and built from localized strings plus
            ' nameBlendeUnten. fillParameter matches on this caption, so it must differ from every
            ' earlier caption.
            listSettings.Add(New dataSettings(useLanguage.SettingsFrontText_UeberstandLinks & " (" & nameBlendeUnten & ")", My.Resources.flag_germany, useLanguage.SettingsFrontText_UeberstandLinks & " (" & nameBlendeUnten & ")", cabParameterList(cabParameterActive).cabPlinthTrimBottomOverlapLeft))
            listSettings.Add(New dataSettings(useLanguage.SettingsFrontText_UeberstandRechts & " (" & nameBlendeUnten & ")", My.Resources.flag_germany, useLanguage.SettingsFrontText_UeberstandRechts & " (" & nameBlendeUnten & ")", cabParameterList(cabParameterActive).cabPlinthTrimBottomOverlapRight))
        Else
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
        End If
        If cabMath.checkVersionOK(202619) Then
            listSettings.Add(New dataSettings(useLanguage.SettingsFrontText_UeberstandOben & " (" & nameBlendeUnten & ")", My.Resources.flag_germany, useLanguage.SettingsFrontText_UeberstandOben & " (" & nameBlendeUnten & ")", cabParameterList(cabParameterActive).cabPlinthTrimBottomOverlapTop))
            listSettings.Add(New dataSettings(useLanguage.SettingsFrontText_UeberstandUnten & " (" & nameBlendeUnten & ")", My.Resources.flag_germany, useLanguage.SettingsFrontText_UeberstandUnten & " (" & nameBlendeUnten & ")", cabParameterList(cabParameterActive).cabPlinthTrimBottomOverlapBottom))
        Else
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
        End If

        ' Counts blank entries too. With all version checks failing, seven blank entries remain
        ' and the grid gets seven fewer rows than the list has entries.
        maxRows = listSettings.Count
        minCabinetRow = 1
        Dim zahl As Integer = 0
        ' ReDim makes an array of Count elements (index 0 to Count - 1), replacing any earlier
        ' contents.
        ReDim valListOfSettings(listSettings.Count - 1)
        If listSettings.Count > 0 Then
            ' Any rows from an earlier call are removed before refilling, so the grid never holds
            ' duplicates.
            DataGridView1.Rows.Clear()  ' erst cleanen

            For Each item In listSettings
                Dim checkCellItem = item.nameSetting

                ' Only entries with a caption become rows. Row index and list position therefore
                ' diverge after the first blank entry.
                If checkCellItem <> "" Then
                    ' Values whose text is "True" or "False" are shown as "1" or "0".
                    ' fillParameter reads them back with Val, and Val("True") would give 0.
                    If item.valSetting = "True" Then
                        DataGridView1.Rows.Add(item.nameSetting, "1")
                    ElseIf item.valSetting = "False" Then
                        DataGridView1.Rows.Add(item.nameSetting, "0")
                    Else
                        DataGridView1.Rows.Add(item.nameSetting, item.valSetting)
                    End If
                    ' Overwritten for every visible row, so after the loop the help box shows the
                    ' text of the last visible setting until a cell is entered.
                    RichTextBox1.Text = item.textSetting
                    ' zahl counts only visible rows, so this array is filled in row order rather
                    ' than list order.
                    valListOfSettings(zahl) = item.valSetting
                    zahl += 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Walks every grid row and writes its value back into the active cabinet entry. The target
    ''' field is chosen by comparing the row's caption with the captions in listSettings. It then
    ''' redraws the cabinet.
    ''' </summary>
    Private Sub fillParameter()
        For a = 0 To DataGridView1.Rows.Count - 1
            ' Each row is selected in turn while it is read. The grid ends with only the last row
            ' selected.
            DataGridView1.ClearSelection()
            DataGridView1.Rows.Item(a).Selected = True
            ' A Select Case on strings takes the first matching case. If two captions were equal,
            ' the later setting would never be written.
            Select Case DataGridView1(0, a).Value  ' col 0 = listSettings(0)

                Case listSettings(0).nameSetting   ' Settings_HeightPlinth
                    cabParameterList(cabParameterActive).cabPlinthHeight = valFromString(DataGridView1(1, a).Value)
                Case listSettings(1).nameSetting   ' Settings_DistanceLeft
                    cabParameterList(cabParameterActive).cabPlinthOffsetLeft = valFromString(DataGridView1(1, a).Value)
                Case listSettings(2).nameSetting   ' Settings_DistanceRight
                    cabParameterList(cabParameterActive).cabPlinthOffsetRight = valFromString(DataGridView1(1, a).Value)
                Case listSettings(3).nameSetting   ' Settings_DistanceFront
                    cabParameterList(cabParameterActive).cabPlinthOffsetFront = valFromString(DataGridView1(1, a).Value)
                Case listSettings(4).nameSetting   ' Settings_DistanceBack
                    cabParameterList(cabParameterActive).cabPlinthOffsetBack = valFromString(DataGridView1(1, a).Value)
                Case listSettings(5).nameSetting   ' Settings_PanelLeft
                    ' Val reads leading digits and treats empty text as 0. So "0", "" and "abc"
                    ' all clear the flag, while "1", "2" or "5" set it.
                    If Val(DataGridView1(1, a).Value) = 0 Then
                        cabParameterList(cabParameterActive).cabPlinthPanelLeft = False
                    Else
                        cabParameterList(cabParameterActive).cabPlinthPanelLeft = True
                    End If
                Case listSettings(6).nameSetting   ' Settings_PanelRight
                    If Val(DataGridView1(1, a).Value) = 0 Then
                        cabParameterList(cabParameterActive).cabPlinthPanelRight = False
                    Else
                        cabParameterList(cabParameterActive).cabPlinthPanelRight = True
                    End If
                Case listSettings(7).nameSetting   ' Settings_PanelFront
                    If Val(DataGridView1(1, a).Value) = 0 Then
                        cabParameterList(cabParameterActive).cabPlinthPanelFront = False
                    Else
                        cabParameterList(cabParameterActive).cabPlinthPanelFront = True
                    End If
                Case listSettings(8).nameSetting   ' Settings_PanelBack
                    ' A back value of 0 removes the panel and also moves type 5 back to 2. The "2"
                    ' marker therefore cannot outlive the panel it describes.
                    If Val(DataGridView1(1, a).Value) = 0 Then
                        cabParameterList(cabParameterActive).cabPlinthPanelBack = False
                        If cabParameterList(cabParameterActive).cabPlinthType = 5 Then
                            cabParameterList_cabPlinthType(2)
                        End If
                    Else
                        cabParameterList(cabParameterActive).cabPlinthPanelBack = True
                        ' "2" both enables the back panel and switches the cabinet to type 5.
                        ' fillList later shows this combination as "2" again.
                        If Val(DataGridView1(1, a).Value) = 2 Then
                            cabParameterList_cabPlinthType(5)
                        Else
                            ' Any other non-zero value, for example "1", enables the panel but
                            ' leaves type 5. This undoes an earlier "2".
                            If cabParameterList(cabParameterActive).cabPlinthType = 5 Then
                                cabParameterList_cabPlinthType(2)
                            End If
                        End If
                    End If
                Case listSettings(9).nameSetting   ' Settings_FootPlinth
                    If Val(DataGridView1(1, a).Value) = 0 Then
                        cabParameterList(cabParameterActive).cabPlinthLegs = False
                    Else
                        cabParameterList(cabParameterActive).cabPlinthLegs = True
                    End If
                Case listSettings(10).nameSetting   ' Settings_DistanceLeftroll
                    cabParameterList(cabParameterActive).cabPlinthLegOffsetLeft = valFromString(DataGridView1(1, a).Value)
                Case listSettings(11).nameSetting   ' Settings_DistanceRightroll
                    cabParameterList(cabParameterActive).cabPlinthLegOffsetRight = valFromString(DataGridView1(1, a).Value)
                Case listSettings(12).nameSetting   ' Settings_DistanceFrontroll
                    cabParameterList(cabParameterActive).cabPlinthLegOffsetFront = valFromString(DataGridView1(1, a).Value)
                Case listSettings(13).nameSetting   ' Settings_DistanceBackroll
                    cabParameterList(cabParameterActive).cabPlinthLegOffsetBack = valFromString(DataGridView1(1, a).Value)
                Case listSettings(14).nameSetting   ' Settings_FrontLeft
                    If Val(DataGridView1(1, a).Value) = 0 Then
                        cabParameterList(cabParameterActive).cabPlinthLegsFrontLeft = False
                    Else
                        cabParameterList(cabParameterActive).cabPlinthLegsFrontLeft = True
                    End If
                Case listSettings(15).nameSetting   ' Settings_FrontRight
                    If Val(DataGridView1(1, a).Value) = 0 Then
                        cabParameterList(cabParameterActive).cabPlinthLegsFrontRight = False
                    Else
                        cabParameterList(cabParameterActive).cabPlinthLegsFrontRight = True
                    End If
                Case listSettings(16).nameSetting   ' Settings_BackRight
                    If Val(DataGridView1(1, a).Value) = 0 Then
                        cabParameterList(cabParameterActive).cabPlinthLegsBackRight = False
                    Else
                        cabParameterList(cabParameterActive).cabPlinthLegsBackRight = True
                    End If
                Case listSettings(17).nameSetting   ' Settings_BackLeft
                    If Val(DataGridView1(1, a).Value) = 0 Then
                        cabParameterList(cabParameterActive).cabPlinthLegsBackLeft = False
                    Else
                        cabParameterList(cabParameterActive).cabPlinthLegsBackLeft = True
                    End If
                Case listSettings(18).nameSetting   ' Settings_LegCenterFrom
                    cabParameterList(cabParameterActive).cabPlinthLegsCenterFrom = valFromString(DataGridView1(1, a).Value)
                Case listSettings(19).nameSetting   ' Settings_distWireFloorToColor
                    cabParameterList(cabParameterActive).cabPlinthLegsDistMS = valFromString(DataGridView1(1, a).Value)
                ' Reverses the three-state cell from fillList. 0 clears both flags, 1 sets only
                ' cabPlinthLegsUnderVertical, and every other value (2, 3, 7 and so on) sets both.
                Case listSettings(20).nameSetting   ' Settings_FootUnderVertical
                    If Val(DataGridView1(1, a).Value) = 0 Then
                        cabParameterList(cabParameterActive).cabPlinthLegsUnderVertical = False
                        cabParameterList(cabParameterActive).cabPlinthLegsUnderVerticalLR = False
                    ElseIf Val(DataGridView1(1, a).Value) = 1 Then
                        cabParameterList(cabParameterActive).cabPlinthLegsUnderVertical = True
                        cabParameterList(cabParameterActive).cabPlinthLegsUnderVerticalLR = False
                    Else
                        cabParameterList(cabParameterActive).cabPlinthLegsUnderVertical = True
                        cabParameterList(cabParameterActive).cabPlinthLegsUnderVerticalLR = True
                    End If
                Case listSettings(21).nameSetting   ' Settings_ConnectorsTop
                    If Val(DataGridView1(1, a).Value) = 0 Then
                        cabParameterList(cabParameterActive).cabPlinthConnectorsTop = False
                    Else
                        cabParameterList(cabParameterActive).cabPlinthConnectorsTop = True
                    End If
                Case listSettings(22).nameSetting   ' Settings_PlinthDistBottom
                    cabParameterList(cabParameterActive).cabPlinthDistBottom = valFromString(DataGridView1(1, a).Value)
                Case listSettings(23).nameSetting   ' Settings_MaxDist
                    ' The value is kept twice: as a number for calculations and as the raw cell
                    ' text. fillList prefers the text when it is not empty.
                    cabParameterList(cabParameterActive).cabPlinthMaxDistBetween = valFromString(DataGridView1(1, a).Value)
                    cabParameterList(cabParameterActive).cabPlinthMaxDistBetweenStr = DataGridView1(1, a).Value
                Case listSettings(24).nameSetting   ' Settings_Mitre
                    If Val(DataGridView1(1, a).Value) = 0 Then
                        cabParameterList(cabParameterActive).cabPlinthMitre = False
                    Else
                        cabParameterList(cabParameterActive).cabPlinthMitre = True
                    End If

                Case listSettings(25).nameSetting   ' Settings_OverlapRightSideBack
                    ' These overlaps go through valFromString like the other distances, so a
                    ' decimal value such as "12,5" keeps its fractional part.
                    cabParameterList(cabParameterActive).cabPlinthRightOverlapBack = valFromString(DataGridView1(1, a).Value)
                Case listSettings(26).nameSetting   ' Settings_OverlapLeftSideBack
                    cabParameterList(cabParameterActive).cabPlinthLeftOverlapBack = valFromString(DataGridView1(1, a).Value)
                Case listSettings(27).nameSetting   ' Settings_OverlapLeftSideBottomTrim
                    cabParameterList(cabParameterActive).cabPlinthTrimBottomOverlapLeft = valFromString(DataGridView1(1, a).Value)
                Case listSettings(28).nameSetting   ' Settings_OverlapRightSideBottomTrim
                    cabParameterList(cabParameterActive).cabPlinthTrimBottomOverlapRight = valFromString(DataGridView1(1, a).Value)
                Case listSettings(29).nameSetting   ' Settings_OverlapTopSideBottomTrim
                    cabParameterList(cabParameterActive).cabPlinthTrimBottomOverlapTop = valFromString(DataGridView1(1, a).Value)
                Case listSettings(30).nameSetting   ' Settings_OverlapBottomSideBottomTrim
                    cabParameterList(cabParameterActive).cabPlinthTrimBottomOverlapBottom = valFromString(DataGridView1(1, a).Value)

            End Select
        Next a
        ' Runs once after all rows are written, so the cabinet is rebuilt from the complete new
        ' parameter set.
        TelteDex2017.drawCabinetLocal(0)
    End Sub

    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged

    End Sub

    ''' <summary>
    ''' Each time the user moves to a cell, the preview and help text are rebuilt for that cell's
    ''' row.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        If DataGridView1(0, e.RowIndex).Value Is Nothing Then Exit Sub ' Mono enters a row before its values are set (handle creation, Rows.Add): Settings_Load enters it once filled
        drawCabinet()
    End Sub

    ''' <summary>
    ''' Runs after the OnLoad override has set up columns and viewport.
    ''' </summary>
    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        fillList()

        ' Rows come only from fillList. Added, deleted or reordered rows would break the caption
        ' lookup.
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToOrderColumns = False
        If DataGridView1.CurrentCell IsNot Nothing Then DataGridView1_CellEnter(DataGridView1, New DataGridViewCellEventArgs(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex))
    End Sub

    ''' <summary>
    ''' Closes without calling fillParameter. Grid edits never reach cabParameterList, because
    ''' nothing else here writes to it.
    ''' </summary>
    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes all values back and redraws before closing. An exception in fillParameter leaves the
    ''' dialog open with some fields already written.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        fillParameter()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the preview for the row holding the current cell. It stores that row's value in
    ''' valListOfSettings, redraws the sample carcass plus a setting-specific sketch, and puts the
    ''' matching help text in the box.
    ''' </summary>
    Public Sub drawCabinet()
        ' The current cell is Nothing when the grid has no focus cell, for example when it is
        ' empty. In that case nothing is redrawn.
        If Not DataGridView1.CurrentCell Is Nothing Then
            Dim manCheck As Integer = DataGridView1.CurrentCell.RowIndex
            Dim prm As Integer
            ' Finds the list position whose caption equals the current row's caption and stores
            ' Val of its value there. Example: value "40" on the height row writes 40 to index 0.
            For prm = 0 To listSettings.Count - 1
                If listSettings(prm).nameSetting = DataGridView1(0, manCheck).Value Then
                    valListOfSettings(prm) = Val(DataGridView1(1, manCheck).Value)
                End If
            Next prm

            ' Everything is cleared first. The draw methods below locate their parts by counting
            ' back from the end of the entity list, which assumes the three carcass boxes are the
            ' only entities present before them.
            ViewportLayout1.Entities.Clear()
            ViewportLayout1.ActiveViewport.Labels.Clear()

            '--- Rahmen, Boden, Abdeckung
            Dim Box As Mesh = Mesh.CreateBox(19, 500, 200, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
            ' Sides are 19 thick, 500 deep and 200 high, raised to z = 100. The carcass then sits
            ' on top of the 100-high base parts drawn below.
            Box.Translate(0, 0, 100)
            Box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua) '

            Box = Mesh.CreateBox(19, 500, 200, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
            Box.Translate(481, 0, 100)
            Box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua) '

            ' 462 wide starting at x = 19, so 19 + 462 = 481 fills exactly the gap between the
            ' left side (0 to 19) and the right side (481 to 500).
            Box = Mesh.CreateBox(462, 500, 19, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
            Box.Translate(19, 0, 100)
            Box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua) '

            ' Picks the sketch by caption. A row whose caption matches no case keeps only the
            ' carcass, and the help box keeps its previous text.
            Select Case DataGridView1(0, DataGridView1.CurrentCell.RowIndex).Value    '- col 0 = valListOfSettingsCaption
                Case listSettings(0).nameSetting   ' Settings_HeightPlinth
                    drawPlinthHeight()
                    ' The help text comes from the same list position as the sketch, so both
                    ' always describe the same setting.
                    RichTextBox1.Text() = listSettings(0).textSetting
                Case listSettings(1).nameSetting   ' Settings_DistanceLeft
                    drawPlinthOffsetLeft()
                    RichTextBox1.Text() = listSettings(1).textSetting
                Case listSettings(2).nameSetting   ' Settings_DistanceRight
                    drawPlinthOffsetRight()
                    RichTextBox1.Text() = listSettings(2).textSetting
                Case listSettings(3).nameSetting   ' Settings_DistanceFront
                    drawPlinthOffsetFront()
                    RichTextBox1.Text() = listSettings(3).textSetting
                Case listSettings(4).nameSetting   ' Settings_DistanceBack
                    drawPlinthOffsetBack()
                    RichTextBox1.Text() = listSettings(4).textSetting
                Case listSettings(5).nameSetting   ' Settings_PanelLeft
                    drawPlinthPanelLeft()
                    RichTextBox1.Text() = listSettings(5).textSetting
                Case listSettings(6).nameSetting   ' Settings_PanelRight
                    drawPlinthPanelRight()
                    RichTextBox1.Text() = listSettings(6).textSetting
                Case listSettings(7).nameSetting   ' Settings_PanelFront
                    drawPlinthPanelfront()
                    RichTextBox1.Text() = listSettings(7).textSetting
                Case listSettings(8).nameSetting   ' Settings_PanelBack
                    drawPlinthPanelBack()
                    RichTextBox1.Text() = listSettings(8).textSetting
                Case listSettings(9).nameSetting   ' Settings_FootPlinth
                    drawPlinthLegs()
                    RichTextBox1.Text() = listSettings(9).textSetting
                Case listSettings(10).nameSetting   ' Settings_DistanceLeftroll
                    drawPlinthLegsOffsetLeft()
                    RichTextBox1.Text() = listSettings(10).textSetting
                Case listSettings(11).nameSetting   ' Settings_DistanceRightroll
                    drawPlinthLegsOffsetRight()
                    RichTextBox1.Text() = listSettings(11).textSetting
                Case listSettings(12).nameSetting   ' Settings_DistanceFrontroll
                    drawPlinthLegsOffsetFront()
                    RichTextBox1.Text() = listSettings(12).textSetting
                Case listSettings(13).nameSetting   ' Settings_DistanceBackroll
                    drawPlinthLegsOffsetBack()
                    RichTextBox1.Text() = listSettings(13).textSetting
                Case listSettings(14).nameSetting   ' Settings_FrontLeft
                    drawPlinthLegsFrontLeft()
                    RichTextBox1.Text() = listSettings(14).textSetting
                Case listSettings(15).nameSetting   ' Settings_FrontRight
                    drawPlinthLegsFrontRight()
                    RichTextBox1.Text() = listSettings(15).textSetting
                Case listSettings(16).nameSetting   ' Settings_BackRight
                    drawPlinthLegsBackRight()
                    RichTextBox1.Text() = listSettings(16).textSetting
                Case listSettings(17).nameSetting   ' Settings_BackLeft
                    drawPlinthLegsBackLeft()
                    RichTextBox1.Text() = listSettings(17).textSetting
                Case listSettings(18).nameSetting   ' Settings_LegCenterFrom
                    drawPlinthLegsCenterFrom()
                    RichTextBox1.Text() = listSettings(18).textSetting
                Case listSettings(19).nameSetting   ' Settings_distWireFloorToColor
                    drawPlinthLegsDistMS()
                    RichTextBox1.Text() = listSettings(19).textSetting
                Case listSettings(20).nameSetting   ' Settings_FootUnderVertical
                    drawPlinthLegsDistMS2x()
                    RichTextBox1.Text() = listSettings(20).textSetting
                Case listSettings(21).nameSetting   ' Settings_ConnectorsTop
                    drawPlinthConnectorTop()
                    RichTextBox1.Text() = listSettings(21).textSetting

                Case listSettings(22).nameSetting   ' Settings_PlinthDistBottom
                    drawPlinthDistBottom()
                    RichTextBox1.Text() = listSettings(22).textSetting

                Case listSettings(23).nameSetting   ' Settings_MaxDist
                    drawPlinthMaxDist()
                    RichTextBox1.Text() = listSettings(23).textSetting

                Case listSettings(24).nameSetting   ' Settings_Mitre
                    drawPlinthMitre()
                    RichTextBox1.Text() = listSettings(24).textSetting
                Case listSettings(25).nameSetting   ' Settings_OverlapRightSideBack
                    drawPlinthOverlapRightBack()
                    RichTextBox1.Text() = listSettings(25).textSetting
                Case listSettings(26).nameSetting   ' Settings_OverlapLeftSideBack
                    drawPlinthOverlapLeftBack()
                    RichTextBox1.Text() = listSettings(26).textSetting
                Case listSettings(27).nameSetting   ' Settings_OverlapLeftSideBottomTrim
                    RichTextBox1.Text() = listSettings(27).textSetting
                Case listSettings(28).nameSetting   ' Settings_OverlapRightSideBottomTrim
                    RichTextBox1.Text() = listSettings(28).textSetting
                Case listSettings(29).nameSetting   ' Settings_OverlapTopSideBottomTrim
                    RichTextBox1.Text() = listSettings(29).textSetting
                Case listSettings(30).nameSetting   ' Settings_OverlapBottomSideBottomTrim
                    RichTextBox1.Text() = listSettings(30).textSetting
            End Select

            ' back to Home
            ViewportLayout1.ZoomFit()
            ' The view is fitted before and again after the regenerate and repaint. The final fit
            ' then covers the meshes just added.
            ViewportLayout1.Entities.Regen()
            ViewportLayout1.Invalidate()
            ViewportLayout1.Refresh()
            ViewportLayout1.ZoomFit()
        End If
    End Sub

    ''' <summary>
    ''' Adds four 100-high base rails forming a square frame from 50 to 450 in x and y, inset 50
    ''' from the carcass edges. After it runs, the last four entities are the rails in the order
    ''' added.
    ''' </summary>
    Private Sub drawPlinth()
        '--- rail left WinCad
        Dim Box As Mesh = Mesh.CreateBox(400, 19, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        ' 400 along x and 19 along y, starting at (50, 50): it runs from x 50 to 450 along the
        ' edge y 50 to 69.
        Box.Translate(50, 50, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail right WinCad
        Box = Mesh.CreateBox(19, 400, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        ' 19 along x and 400 along y at x = 431, so its outer face ends at 450, level with the end
        ' of the first rail.
        Box.Translate(431, 50, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail back
        Box = Mesh.CreateBox(19, 400, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        ' Same size as the previous rail but at x = 50, covering x 50 to 69 on the opposite side.
        Box.Translate(50, 50, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail front WinCad
        Box = Mesh.CreateBox(400, 19, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        ' At y = 431 it spans y 431 to 450, closing the frame opposite the first rail.
        Box.Translate(50, 431, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)
    End Sub

    ''' <summary>
    ''' Four rails with mitred ends, flush with the carcass footprint 0 to 500. Each end is cut back
    ''' on one face by the 19 thickness, giving a 45 degree joint (19 along, 19 across).
    ''' </summary>
    Private Sub drawPlinthMitre()
        '--- rail left
        Dim Box As Mesh = Mesh.CreateBox(19, 500, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(0, 0, 0)
        ' Moving these vertices to 19 and 481 shortens one face to run from 19 to 481, while the
        ' opposite face keeps 0 to 500. This sets the slope of both ends.
        Box.Vertices(1).Y = 19
        Box.Vertices(2).Y = 481
        Box.Vertices(5).Y = 19
        Box.Vertices(6).Y = 481
        Box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail right WinCad
        Box = Mesh.CreateBox(19, 500, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(481, 0, 0)
        Box.Vertices(0).Y = 19
        Box.Vertices(3).Y = 481
        Box.Vertices(4).Y = 19
        Box.Vertices(7).Y = 481
        Box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail back
        Box = Mesh.CreateBox(500, 19, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        ' The full 500-wide rail is trimmed on one face to 19 to 481, which is the same span as
        ' the trimmed faces of the side rails, so the corners meet.
        Box.Translate(0, 0, 0)
        Box.Vertices(2).X = 481
        Box.Vertices(3).X = 19
        Box.Vertices(6).X = 481
        Box.Vertices(7).X = 19
        Box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail front WinCad
        Box = Mesh.CreateBox(500, 19, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(0, 481, 0)
        Box.Vertices(1).X = 481
        Box.Vertices(5).X = 481
        Box.Vertices(0).X = 19
        Box.Vertices(4).X = 19
        Box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- Back to Origin 
        ViewportLayout1.SetView(CType(34, viewType))
    End Sub

    ''' <summary>
    ''' Three rails where the right one is 550 deep instead of 500. It therefore projects 50 beyond
    ''' the others, and the red arrow at x 500, y 500 points along that projection.
    ''' </summary>
    Private Sub drawPlinthOverlapRightBack()
        '--- rail left WinCad
        Dim Box As Mesh = Mesh.CreateBox(19, 500, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(0, 0, 0)
        Box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail right WinCad
        Box = Mesh.CreateBox(19, 550, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(481, 0, 0)
        Box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail back
        Box = Mesh.CreateBox(500, 19, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(0, 0, 0)
        Box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- arrow
        Box = Mesh.CreateArrow(New Point3D(500, 500, 0), New Vector3D(0, 1, 0), 20, 80, 30, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ' The arrow is added after the rails, so it is the last entity.
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Red) '

        ' back to Origin
        ViewportLayout1.SetView(CType(34, viewType))
    End Sub


    ''' <summary>
    ''' Mirror of the previous sketch: the left rail is 550 deep and the arrow sits at x 0. The view
    ''' ends on a different saved view than the right-hand case.
    ''' </summary>
    Private Sub drawPlinthOverlapLeftBack()
        '--- rail left WinCad
        Dim Box As Mesh = Mesh.CreateBox(19, 550, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(0, 0, 0)
        Box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail right WinCad
        Box = Mesh.CreateBox(19, 500, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(481, 0, 0)
        Box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail back
        Box = Mesh.CreateBox(500, 19, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(0, 0, 0)
        Box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        ' Starts at y 500, the end of the 500-deep rails, pointing in +y toward the extra 50 of
        ' the longer rail.
        Box = Mesh.CreateArrow(New Point3D(0, 500, 0), New Vector3D(0, 1, 0), 20, 80, 30, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Red) '

        '--- Back to Origin 
        ViewportLayout1.SetView(CType(33, viewType))
    End Sub

    Private Sub drawAllPlinthlegs()
        '--- dim all posts
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 3).Color = Color.FromArgb(55, Color.Aqua)
        ' Dims the last three entities, which after drawCabinet are the two sides and the bottom.
        ' Alpha 55 of 255 makes them translucent so the legs below stay visible.
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 2).Color = Color.FromArgb(55, Color.Aqua)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Color = Color.FromArgb(55, Color.Aqua)
        ViewportLayout1.Entities.Regen()

        ' Adds four 50 by 50 by 100 legs at the frame corners: (50,50), (400,50), (400,400) and
        ' (50,400). In that order they become the last four entities.
        Dim Box As Mesh = Mesh.CreateBox(50, 50, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(50, 50, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)
        Box = Mesh.CreateBox(50, 50, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(400, 50, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)
        Box = Mesh.CreateBox(50, 50, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(400, 400, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)
        Box = Mesh.CreateBox(50, 50, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(50, 400, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

    End Sub

    ''' <summary>
    ''' Base frame plus a vertical red arrow in front of the frame at x 250, y -30, pointing up the
    ''' height.
    ''' </summary>
    Private Sub drawPlinthHeight()
        drawPlinth()

        '--- arrow
        Dim Arrow As Mesh = Mesh.CreateArrow(New Point3D(250, -30, 0), New Vector3D(0, 0, 1), 20, 80, 30, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '

        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ' The preview ends on this second view. The first SetView is always followed by it.
        ViewportLayout1.SetView(CType(0, viewType))
    End Sub

    ''' <summary>
    ''' Base frame with every part translucent and four red pins crossing its top edge.
    ''' </summary>
    Private Sub drawPlinthConnectorTop()
        drawPlinth()

        '---- connectors
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 7).Color = Color.FromArgb(55, Color.Aqua)
        ' Count - 7 to Count - 1 are all seven entities at this point: the three carcass boxes and
        ' the four rails.
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 6).Color = Color.FromArgb(55, Color.Aqua)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 5).Color = Color.FromArgb(55, Color.Aqua)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 4).Color = Color.FromArgb(55, Color.Aqua)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 3).Color = Color.FromArgb(55, Color.Aqua)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 2).Color = Color.FromArgb(55, Color.Aqua)
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Color = Color.FromArgb(55, Color.Aqua)
        ViewportLayout1.Entities.Regen()


        '--- arrow
        Dim Arrow = Mesh.CreateCylinder(4, New Point3D(100, 60, 80), New Point3D(100, 60, 120), 8, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ' Each pin runs from z 80 to 120, across the rail top at z 100 and the carcass bottom. The
        ' pins are spaced 100 apart at x 100, 200, 300 and 400.
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '
        Arrow = Mesh.CreateCylinder(4, New Point3D(200, 60, 80), New Point3D(200, 60, 120), 8, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '
        Arrow = Mesh.CreateCylinder(4, New Point3D(300, 60, 80), New Point3D(300, 60, 120), 8, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '
        Arrow = Mesh.CreateCylinder(4, New Point3D(400, 60, 80), New Point3D(400, 60, 120), 8, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '

        '--- Back to Origin 
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
    End Sub

    ''' <summary>
    ''' Base frame plus a red arrow from the carcass edge at x 0 pointing +x toward the rail at x
    ''' 50, which is the gap the left offset controls.
    ''' </summary>
    Private Sub drawPlinthOffsetLeft()
        drawPlinth()


        '--- arrow
        Dim Arrow As Mesh = Mesh.CreateArrow(New Point3D(0, 50, 50), New Vector3D(1, 0, 0), 20, 80, 30, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '

        '--- Back to Origin 
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
    End Sub

    ''' <summary>
    ''' Frame in which two rails are 80 high and start at z 20 while the other two stand on the
    ''' floor. A vertical arrow at x 0 points at that 20 gap.
    ''' </summary>
    Private Sub drawPlinthDistBottom()
        '--- rail left WinCad
        Dim Box As Mesh = Mesh.CreateBox(400, 19, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(50, 50, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail right WinCad
        Box = Mesh.CreateBox(19, 400, 80, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        ' 20 + 80 = 100, so the raised rail still ends at the same top height as the
        ' floor-standing ones.
        Box.Translate(431, 50, 20)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail back
        Box = Mesh.CreateBox(19, 400, 80, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(50, 50, 20)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        '--- rail front WinCad
        Box = Mesh.CreateBox(400, 19, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(50, 431, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Aqua)

        Box = Mesh.CreateArrow(New Point3D(0, 200, -50), New Vector3D(0, 0, 1), 20, 80, 40, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Red) '

        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(12, viewType))
    End Sub

    ''' <summary>
    ''' Base frame plus one red intermediate part and a horizontal arrow across the span it divides.
    ''' </summary>
    Private Sub drawPlinthMaxDist()
        drawPlinth()

        '--- connectors
        Dim BoxGrooveBottom As Mesh = Mesh.CreateBox(19, 400, 90)
        ' 19 wide at x 240 (240 to 259), starting at y 69 just inside the frame, and 90 high from
        ' z 10 to 100.
        BoxGrooveBottom.Translate(240, 69, 10)
        ViewportLayout1.Entities.Add(BoxGrooveBottom, 0, Color.Red)

        ' Starts at x 70, just inside the inner face of the rail at 50 to 69, and points toward
        ' the intermediate part.
        Dim Arrow As Mesh = Mesh.CreateArrow(New Point3D(70, 200, 50), New Vector3D(1, 0, 0), 20, 140, 30, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red)

        '--- Back to Origin 
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(9, viewType))
    End Sub

    ''' <summary>
    ''' Same as the left offset but from x 500 pointing -x toward the rail face at 450.
    ''' </summary>
    Private Sub drawPlinthOffsetRight()
        drawPlinth()

        '--- arrow
        Dim Arrow As Mesh = Mesh.CreateArrow(New Point3D(500, 50, 50), New Vector3D(-1, 0, 0), 20, 80, 30, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '

        '--- Back to Origin 
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
    End Sub

    ''' <summary>
    ''' Arrow from y 0 pointing +y toward the rail at y 50.
    ''' </summary>
    Private Sub drawPlinthOffsetFront()
        drawPlinth()

        '--- arrow
        Dim Arrow As Mesh = Mesh.CreateArrow(New Point3D(250, 0, 50), New Vector3D(0, 1, 0), 20, 80, 30, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '

        '--- Back to Origin 
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
    End Sub

    ''' <summary>
    ''' Arrow from y 500 pointing -y toward the rail ending at y 450.
    ''' </summary>
    Private Sub drawPlinthOffsetBack()
        drawPlinth()

        '--- arrow
        Dim Arrow As Mesh = Mesh.CreateArrow(New Point3D(250, 500, 50), New Vector3D(0, -1, 0), 20, 80, 30, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '

        '--- Back to Origin 
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
    End Sub

    ''' <summary>
    ''' Count - 4 is the first rail drawPlinth added (x 50 to 450, y 50 to 69). The red colour marks
    ''' it and Regen applies the change.
    ''' </summary>
    Private Sub drawPlinthPanelLeft()
        drawPlinth()

        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 4).Color = Color.Red
        ViewportLayout1.Entities.Regen()
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
    End Sub

    ''' <summary>
    ''' Count - 3 is the second rail added, at x 431 to 450.
    ''' </summary>
    Private Sub drawPlinthPanelRight()
        drawPlinth()

        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 3).Color = Color.Red
        ViewportLayout1.Entities.Regen()
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
    End Sub

    ''' <summary>
    ''' Count - 2 is the third rail added, at x 50 to 69.
    ''' </summary>
    Private Sub drawPlinthPanelfront()
        drawPlinth()

        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 2).Color = Color.Red
        ViewportLayout1.Entities.Regen()
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
    End Sub

    ''' <summary>
    ''' Count - 1 is the last rail added, at y 431 to 450.
    ''' </summary>
    Private Sub drawPlinthPanelBack()
        drawPlinth()

        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Color = Color.Red
        ViewportLayout1.Entities.Regen()
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
    End Sub

    ''' <summary>
    ''' Turns all four legs red one by one, from Count - 4 to Count - 1, then settles on the final
    ''' view. The intermediate SetView calls do not change the end result.
    ''' </summary>
    Private Sub drawPlinthLegs()

        drawAllPlinthlegs()
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 4).Color = Color.Red
        ViewportLayout1.Entities.Regen()
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 3).Color = Color.Red
        ViewportLayout1.Entities.Regen()
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 2).Color = Color.Red
        ViewportLayout1.Entities.Regen()
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Color = Color.Red
        ViewportLayout1.Entities.Regen()
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(0, viewType))
        ViewportLayout1.Entities.Regen()

        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(4, viewType))   'left
    End Sub

    Private Sub drawPlinthLegsOffsetLeft()
        ' Translucent carcass and four legs plus a short arrow at x 20 pointing +x toward the leg
        ' at x 50.
        drawAllPlinthlegs()


        '--- arrow
        Dim Arrow As Mesh = Mesh.CreateArrow(New Point3D(20, 250, 50), New Vector3D(1, 0, 0), 10, 35, 20, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '

        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(4, viewType))   'left
    End Sub

    Private Sub drawPlinthLegsOffsetRight()
        ' Arrow at x 480 pointing -x toward the leg ending at x 450.
        drawAllPlinthlegs()
        '--- arrow
        Dim Arrow As Mesh = Mesh.CreateArrow(New Point3D(480, 250, 50), New Vector3D(-1, 0, 0), 10, 35, 20, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '

        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(4, viewType))   'left
    End Sub

    Private Sub drawPlinthLegsOffsetFront()
        ' Arrow at y 0 pointing +y toward the legs starting at y 50.
        drawAllPlinthlegs()


        '--- arrow
        Dim Arrow As Mesh = Mesh.CreateArrow(New Point3D(250, 0, 50), New Vector3D(0, 1, 0), 10, 35, 20, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '

        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(4, viewType))   'left
    End Sub

    Private Sub drawPlinthLegsOffsetBack()
        ' Arrow at x 500, y 500 pointing -y toward the legs ending at y 450.
        drawAllPlinthlegs()

        '--- arrow
        Dim Arrow As Mesh = Mesh.CreateArrow(New Point3D(500, 500, 50), New Vector3D(0, -1, 0), 10, 35, 20, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '


        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(4, viewType))   'left
    End Sub

    ''' <summary>
    ''' Count - 4 is the first leg drawAllPlinthlegs added, at (50, 50).
    ''' </summary>
    Private Sub drawPlinthLegsFrontLeft()
        drawAllPlinthlegs()
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 4).Color = Color.Red
        ViewportLayout1.Entities.Regen()

        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(4, viewType))   'left
    End Sub

    ''' <summary>
    ''' Count - 3 is the leg at (400, 50).
    ''' </summary>
    Private Sub drawPlinthLegsFrontRight()
        drawAllPlinthlegs()
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 3).Color = Color.Red
        ViewportLayout1.Entities.Regen()

        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(4, viewType))   'left
    End Sub

    ''' <summary>
    ''' Count - 2 is the leg at (400, 400).
    ''' </summary>
    Private Sub drawPlinthLegsBackRight()
        drawAllPlinthlegs()
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 2).Color = Color.Red
        ViewportLayout1.Entities.Regen()

        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(4, viewType))   'left
    End Sub

    ''' <summary>
    ''' Count - 1 is the leg at (50, 400).
    ''' </summary>
    Private Sub drawPlinthLegsBackLeft()
        drawAllPlinthlegs()
        ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Color = Color.Red
        ViewportLayout1.Entities.Regen()

        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(4, viewType))   'left
    End Sub

    ''' <summary>
    ''' The four corner legs plus one red leg in the middle.
    ''' </summary>
    Private Sub drawPlinthLegsCenterFrom()
        drawAllPlinthlegs()

        '--- Sockel Mitte
        Dim Box As Mesh = Mesh.CreateBox(50, 50, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        ' Spanning x 225 to 275 and y 200 to 250, the leg is centred at x 250, half of the 500
        ' width.
        Box.Translate(225, 200, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Red)
        ViewportLayout1.Entities.Regen()

        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(4, viewType))   'left
    End Sub

    ''' <summary>
    ''' Adds a translucent upright part over the legs, a red pair of legs beside it and an arrow
    ''' measuring the distance between them.
    ''' </summary>
    Private Sub drawPlinthLegsDistMS()
        drawAllPlinthlegs()

        '--- rail left WinCad
        Dim Box As Mesh = Mesh.CreateBox(19, 500, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        ' 19 thick at x 215.5, so its centre is at 225. z 119 is the top of the carcass bottom
        ' (100 + 19).
        Box.Translate(215.5, 0, 119)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.FromArgb(55, Color.Aqua))

        '--- connectors
        Box = Mesh.CreateBox(50, 50, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        ' A red pair of legs at x 305 to 355, at the front and back positions y 50 and y 400 used
        ' by the corner legs.
        Box.Translate(305, 50, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Red)
        Box = Mesh.CreateBox(50, 50, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(305, 400, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Red)

        ' Starts at x 225, the centre of the upright part, and points +x toward the red legs.
        Dim Arrow As Mesh = Mesh.CreateArrow(New Point3D(225, 50, 50), New Vector3D(1, 0, 0), 10, 35, 20, 20, 12, Mesh.natureType.Plastic, Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(Arrow, 0, Drawing.Color.Red) '
        ViewportLayout1.Entities.Regen()

        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(4, viewType))   'left
    End Sub

    ''' <summary>
    ''' Same as the previous sketch but with a second red pair at x 145 to 195, so legs appear on
    ''' both sides of the upright part.
    ''' </summary>
    Private Sub drawPlinthLegsDistMS2x()
        drawAllPlinthlegs()

        '--- rail left WinCad
        Dim Box As Mesh = Mesh.CreateBox(19, 500, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(215.5, 0, 119)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.FromArgb(55, Color.Aqua))

        '--- connectors
        Box = Mesh.CreateBox(50, 50, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(305, 50, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Red)
        Box = Mesh.CreateBox(50, 50, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(305, 400, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Red)

        Box = Mesh.CreateBox(50, 50, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        ' Mirrors the y positions 50 and 400 of the pair at x 305.
        Box.Translate(145, 50, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Red)
        Box = Mesh.CreateBox(50, 50, 100, Mesh.natureType.Plastic, Mesh.edgeStyleType.Sharp)
        Box.Translate(145, 400, 0)
        Box.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(Box, 0, Drawing.Color.Red)
        ViewportLayout1.Entities.Regen()

        ' back to Origin
        ViewportLayout1.SetView(CType(36, viewType))
        ViewportLayout1.SetView(CType(4, viewType))   'left
    End Sub

    ''' <summary>
    ''' Declared WithEvents so the handlers below can refer to it through Handles.
    ''' </summary>
    Private WithEvents txtmontant As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' The grid reuses one editing control for many cells, so its KeyPress handler has to be
    ''' attached or detached each time editing starts.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        If DataGridView1.CurrentCell.ColumnIndex = 1 Then
            ' Removing before adding keeps at most one handler attached. Otherwise every edit of
            ' the value column would add another copy and each key would be handled several times.
            RemoveHandler (CType(e.Control, DataGridViewTextBoxEditingControl)).KeyPress, AddressOf txtmontant_keypress
            AddHandler (CType(e.Control, DataGridViewTextBoxEditingControl)).KeyPress, AddressOf txtmontant_keypress
        Else
            ' Outside the value column the handler is removed, so caption edits are never
            ' filtered. Any exception from the removal is ignored.
            Try
                RemoveHandler (CType(e.Control, DataGridViewTextBoxEditingControl)).KeyPress, AddressOf txtmontant_keypress
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Restricts typing in two specific rows to single characters and applies them at once. Keys in
    ''' every other row pass through unchanged.
    ''' </summary>
    Private Sub txtmontant_keypress(sender As Object, e As KeyPressEventArgs) Handles txtmontant.KeyPress
        Dim sp As String = ""
        ' Rows 200 and 1000 allow only the digits 0 to 4. Every other row would get digits plus
        ' comma and period, but that set is not used by the test below.
        If DataGridView1.CurrentCell.RowIndex = 200 Then
            sp = "01234"
        ElseIf DataGridView1.CurrentCell.RowIndex = 1000 Then
            sp = "01234"
        Else
            sp = "0123456789,."
        End If

        ' The negated condition is true only when the row index is 200 or 1000, so filtering and
        ' instant commit apply to those rows alone.
        If Not (DataGridView1.CurrentCell.RowIndex <> 200 And DataGridView1.CurrentCell.RowIndex <> 1000 And
                DataGridView1.CurrentCell.RowIndex <> 1000) Then
            If InStr(sp, CStr(e.KeyChar)) = 0 Then
                ' Setting KeyChar to character 0 cancels the key, so the editor never receives it.
                e.KeyChar = ChrW(0)
            Else
                ' An accepted key replaces the whole cell value, ends editing and redraws the
                ' preview. For example, a cell holding "3" and the key "1" gives "1" and a redraw;
                ' pressing "3" again only ends editing.
                If DataGridView1.CurrentCell.Value <> e.KeyChar Then
                    DataGridView1.CurrentCell.Value = e.KeyChar
                    DataGridView1.EndEdit()
                    drawCabinet()
                Else
                    DataGridView1.EndEdit()
                End If
            End If
        End If
    End Sub

    Private Sub txtmontant_DoubleClick(sender As Object, e As EventArgs) Handles txtmontant.DoubleClick

    End Sub


End Class
