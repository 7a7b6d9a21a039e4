Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics

''' <summary>
''' Settings dialog for the top trim of the active cabinet. Load builds grid rows from the active
''' entry of globalVars.cabParameterList. Entering a cell redraws a small preview model with the
''' matching part highlighted. Save parses every row back into that entry and redraws the cabinet.
''' Cancel leaves the entry untouched.
''' </summary>
Public Class SettingsTrim

    ''' <summary>
    ''' The order of settings is fixed in fillList. fillParameter, drawCabinet, CellEnter and the
    ''' list box handler all use the list index to decide a row's meaning. Reordering or inserting
    ''' entries changes which parameter each row writes and which preview it shows.
    ''' </summary>
    Public listSettings As New List(Of dataSettings)
    ''' <summary>
    ''' One slot per setting. fillList sizes the array and puts the starting values in it.
    ''' drawCabinet overwrites the slot whose name matches the current row with the numeric value of
    ''' that row.
    ''' </summary>
    Private valListOfSettings() As Object
    ''' <summary>
    ''' Set to the number of settings each time fillList runs.
    ''' </summary>
    Dim maxRows As Integer
    ''' <summary>
    ''' Always set to 1 in fillList.
    ''' </summary>
    Dim minCabinetRow As Integer

    ''' <summary>
    ''' Rendering options are read from the INI file before the viewport control's handle exists.
    ''' Because of that, they are in place when OnLoad creates the graphics context.
    ''' </summary>
    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Any value other than "0" turns antialiasing on. Only an exact "0" disables it.
        If INI.Lesen("Display", "Antialiasing", globalVars.iniTelteDex) = "0" Then
            Me.ViewportLayout1.AskForAntiAliasing = False
        Else
            Me.ViewportLayout1.AskForAntiAliasing = True
        End If

        ' Same rule for hardware acceleration: only "0" switches it off.
        If INI.Lesen("Display", "HWAcceleration", globalVars.iniTelteDex) = "0" Then
            Me.ViewportLayout1.AskForHardwareAcceleration = False
        Else
            Me.ViewportLayout1.AskForHardwareAcceleration = True
        End If


        ' DirectX is chosen only for an exact "1". Every other value, "0" included, selects the
        ' Glew renderer.
        If INI.Lesen("Display", "DirectX", globalVars.iniTelteDex) = "1" Then
            Me.ViewportLayout1.Renderer = rendererType.DirectX
        Else
            Me.ViewportLayout1.Renderer = rendererType.Glew
        End If

        Me.ViewportLayout1.Unlock("YOUR-EYESHOT-LICENSE-KEY")

    End Sub

    ''' <summary>
    ''' Sets up the viewport before MyBase.OnLoad raises the Load event. Settings_Load, and with it
    ''' fillList, therefore runs after the graphics context, the material and any replaced grid
    ''' columns exist.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        ' The handle and graphics context must exist before materials are added or entities are
        ' drawn.
        Me.ViewportLayout1.CreateControl()   ' IMPORTANT: OpenGL needs a valid handle (m_ptrWindow) to create the context [ControlApp class member]:
        Me.ViewportLayout1.CreateGraphics()

        ' Bitmap.FromFile throws if the texture file at this path is missing or is not an image.
        ' The dialog then fails to load.
        Dim myTex3 As Bitmap = Bitmap.FromFile(TelteDex2017.texturPathAhorn1, True)

        Dim matWood As Material
        ' The wood material is registered in the viewport's material table. Preview boxes are
        ' added with explicit colours, so they do not depend on it being assigned.
        matWood = New Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1, myTex3)
        matWood.Density = 0.0008               ' kg/dm3

        ' The material is added once per dialog instance, because OnLoad runs once per form.
        Me.ViewportLayout1.Materials.Add(matWood)

        Me.ViewportLayout1.Shaded.ShowEdges = False
        Me.ViewportLayout1.Shaded.ShadowMode = shadowType.ProjectionMap
        Me.ViewportLayout1.Rendered.PlanarReflections = False
        Me.ViewportLayout1.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.None
        Me.ViewportLayout1.UseShaders = True

        ' Origin symbol and grid are hidden so that only the preview parts are visible. ZoomFit
        ' then frames just those parts.
        Me.ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        Me.ViewportLayout1.ActiveViewport.Grid.Visible = False

        ' The preview starts empty. Nothing is drawn until a grid cell is entered and drawCabinet
        ' runs.
        Me.ViewportLayout1.Entities.Clear()

        ' A provisional title. fillList replaces it shortly afterwards with one that includes the
        ' cabinet number and name.
        Me.Text = globalVars.useLanguage.ButtonItem84_Settings + " - " + nameBlendeOben

        ButtonX2.Text = globalVars.useLanguage.SettingVerticalAbbrechenLanguage
        ButtonX1.Text = globalVars.useLanguage.SettingVerticalSichernLanguage

        ' For this customer mode the designer columns are replaced by two unnamed columns. All
        ' later code addresses cells by column index 0 and 1, so it keeps working with either set.
        If startPelraToCustomer = True Then
            DataGridView1.Columns.Clear()

            DataGridView1.Columns.Add("", "Beschreibung")
            DataGridView1.Columns.Add("", "Wert")
        End If

        MyBase.OnLoad(e)

    End Sub

    ''' <summary>
    ''' Rebuilds listSettings and the grid from the active cabinet. The trim labels and help texts
    ''' are the plinth ones, with the plinth word replaced by the trim name. Each pushed value is
    ''' also stored in valListOfSettings.
    ''' </summary>
    Private Sub fillList()

        ' The displayed cabinet number is one-based: a cabParameterActive of 0 shows as "1 - "
        ' followed by the cabinet name.
        Me.Text = globalVars.useLanguage.ButtonItem84_Settings + " - " + nameBlendeOben + " (" + (globalVars.cabParameterActive + 1).ToString + " - " + globalVars.cabParameterList(cabParameterActive).cabName + ")"

        ' The list is cleared first, so calling fillList again does not append a second set of
        ' rows.
        listSettings.Clear()

        ' Row 0 is the height. Rows 1 to 4 are the left, right, front and back offsets, in that
        ' order. fillParameter and drawCabinet rely on these positions.
        listSettings.Add(New dataSettings(Replace(SettingsPlinth_HeightConst, nameSockel, nameBlendeOben), My.Resources.flag_germany, Replace(SettingsPlinth_HeightHilfe1Const, nameSockel, nameBlendeOben), globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight))

        listSettings.Add(New dataSettings(Replace(SettingsPlinth_DistLeftConst, nameSockel, nameBlendeOben), My.Resources.flag_germany, Replace(SettingsPlinth_DistLeftHilfe1Const, nameSockel, nameBlendeOben), globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetLeft))
        listSettings.Add(New dataSettings(Replace(SettingsPlinth_DistRightConst, nameSockel, nameBlendeOben), My.Resources.flag_germany, Replace(SettingsPlinth_DistRightHilfe1Const, nameSockel, nameBlendeOben), globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetRight))
        listSettings.Add(New dataSettings(Replace(SettingsPlinth_DistFrontConst, nameSockel, nameBlendeOben), My.Resources.flag_germany, Replace(SettingsPlinth_DistFrontHilfe1Const, nameSockel, nameBlendeOben), globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront))

        listSettings.Add(New dataSettings(Replace(SettingsPlinth_DistBackConst, nameSockel, nameBlendeOben), My.Resources.flag_germany, Replace(SettingsPlinth_DistBackHilfe1Const, nameSockel, nameBlendeOben), globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetBack))


        ' Replace compares case-sensitively by default. For the part labels the lower-cased plinth
        ' name is searched instead of nameSockel as written.
        Dim nameTrimTop As String = nameSockel.ToLower()

        ' If the label constant contains the compound word, that whole word is replaced. The trim
        ' name then substitutes for it rather than for only the lower-cased stem inside it.
        If InStr(SettingsPlinth_PartLeftConst, "Sockelteil") > 0 Then
            nameTrimTop = "Sockelteil"

        End If
        ' Rows 5 to 8 are the left, right, front and back panel flags. They are booleans, and the
        ' loop below turns them into "1" or "0".
        listSettings.Add(New dataSettings(Replace(SettingsPlinth_PartLeftConst, nameTrimTop, nameBlendeOben), My.Resources.flag_germany, Replace(SettingsPlinth_PartLeftHilfe1Const, nameTrimTop, nameBlendeOben), globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelLeft))
        listSettings.Add(New dataSettings(Replace(SettingsPlinth_PartRightConst, nameTrimTop, nameBlendeOben), My.Resources.flag_germany, Replace(SettingsPlinth_PartRightHilfe1Const, nameTrimTop, nameBlendeOben), globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelRight))
        listSettings.Add(New dataSettings(Replace(SettingsPlinth_PartFrontConst, nameTrimTop, nameBlendeOben), My.Resources.flag_germany, Replace(SettingsPlinth_PartFrontHilfe1Const, nameTrimTop, nameBlendeOben), globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelFront))
        listSettings.Add(New dataSettings(Replace(SettingsPlinth_PartBackConst, nameTrimTop, nameBlendeOben), My.Resources.flag_germany, Replace(SettingsPlinth_PartBackHilfe1Const, nameTrimTop, nameBlendeOben), globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelBack))

        ' The three connection rows (indices 9 to 11) are added only when checkVersionOK(202147)
        ' is true. Without them the list holds nine settings.
        If checkVersionOK(202147) Then

            ' The boolean is pushed as the text "1" or "0". This matches what fillParameter later
            ' reads back through Val.
            If cabParameterList(cabParameterActive).cabTrimConnectionPanel Then
                listSettings.Add(New dataSettings(SettingsTrim_ConnectionPanelConst, My.Resources.flag_germany, SettingsTrim_ConnectionPanelHilfe1Const, "1"))
            Else
                listSettings.Add(New dataSettings(SettingsTrim_ConnectionPanelConst, My.Resources.flag_germany, SettingsTrim_ConnectionPanelHilfe1Const, "0"))
            End If
            listSettings.Add(New dataSettings(SettingsTrim_ConnectionPanelWidthConst, My.Resources.flag_germany, SettingsTrim_ConnectionPanelWidthHilfe1Const, cabParameterList(cabParameterActive).cabTrimConnectionPanelWidth))
            ' Row 11 holds the connection value as stored in the cabinet parameters. CellEnter
            ' offers a list box to pick it instead of typing.
            listSettings.Add(New dataSettings(SettingsTrim_ConnectionConst, My.Resources.flag_germany, SettingsTrim_ConnectionHilfe1Const, cabParameterList(cabParameterActive).cabTrimConnection))

        End If


        maxRows = listSettings.Count

        minCabinetRow = 1

        Dim counter As Integer = 0
        ' Sized to the full setting count, even though the loop below skips settings with an empty
        ' name. With no settings, ReDim(-1) leaves an empty array.
        ReDim valListOfSettings(listSettings.Count - 1)
        '-------------------------------------------

        If listSettings.Count > 0 Then
            ' Rows are cleared only when there is something to add. An empty list leaves any
            ' earlier rows in place.
            Me.DataGridView1.Rows.Clear()

            For Each setting In listSettings

                ' A setting with an empty name gets no grid row, and counter does not advance for
                ' it.
                If setting.nameSetting <> "" Then

                    ' Boolean values that read as "True" or "False" are shown as "1" or "0". For
                    ' example, a left panel flag of True appears as "1", and on save Val("1") = 1
                    ' maps it back to True.
                    If setting.valSetting = "True" Then
                        Me.DataGridView1.Rows.Add(setting.nameSetting, "1")
                    ElseIf setting.valSetting = "False" Then
                        Me.DataGridView1.Rows.Add(setting.nameSetting, "0")
                    Else
                        Me.DataGridView1.Rows.Add(setting.nameSetting, setting.valSetting)
                    End If

                    ' Overwritten on every pass, so after loading the help box shows the text of
                    ' the last added row. It keeps that text until a cell is entered.
                    Me.RichTextBox1.Text = setting.textSetting
                    valListOfSettings(counter) = setting.valSetting
                    counter = counter + 1
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Writes every grid row back into the active cabinet entry. Each row is matched to a parameter
    ''' by comparing its description text with the names in listSettings, not by its position. The
    ''' main cabinet is then redrawn once.
    ''' </summary>
    Private Sub fillParameter()

        '-------------------------------------------
        For counter As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Selecting each row in turn changes only the highlight. CurrentCell is not moved, so
            ' CellEnter and drawCabinet are not triggered here.
            Me.DataGridView1.ClearSelection()
            Me.DataGridView1.Rows(counter).Selected = True

            ' Select Case takes the first matching Case. If two settings ended up with the same
            ' label after the name replacement, both rows would be written to the earlier
            ' parameter.
            Select Case DataGridView1(0, counter).Value

                Case listSettings(0).nameSetting

                    ' Val reads a leading number with a period as decimal point. "12.5" gives
                    ' 12.5, "12,5" gives 12, and empty or non-numeric text gives 0.
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopHeight = Val(DataGridView1(1, counter).Value)

                Case listSettings(1).nameSetting

                    globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetLeft = Val(DataGridView1(1, counter).Value)

                Case listSettings(2).nameSetting

                    globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetRight = Val(DataGridView1(1, counter).Value)

                Case listSettings(3).nameSetting

                    globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetFront = Val(DataGridView1(1, counter).Value)

                Case listSettings(4).nameSetting

                    globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopOffsetBack = Val(DataGridView1(1, counter).Value)

                Case listSettings(5).nameSetting

                    ' Any non-zero number turns the panel on: "1" or "2" gives True, while "0", ""
                    ' or text gives False.
                    If Val(DataGridView1(1, counter).Value) = 0 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelLeft = False
                    Else
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelLeft = True

                    End If


                Case listSettings(6).nameSetting

                    If Val(DataGridView1(1, counter).Value) = 0 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelRight = False
                    Else
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelRight = True

                    End If

                Case listSettings(7).nameSetting

                    If Val(DataGridView1(1, counter).Value) = 0 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelFront = False
                    Else
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelFront = True

                    End If


                Case listSettings(8).nameSetting

                    If Val(DataGridView1(1, counter).Value) = 0 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelBack = False
                    Else
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimTopPanelBack = True

                    End If


                Case listSettings(9).nameSetting

                    If Val(DataGridView1(1, counter).Value) = 0 Then
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimConnectionPanel = False
                    Else
                        globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimConnectionPanel = True

                    End If

                Case listSettings(10).nameSetting

                    ' Parsed with Val like the other measures: "30" gives 30 and "30,5" gives 30.
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimConnectionPanelWidth = Val(DataGridView1(1, counter).Value)


                Case listSettings(11).nameSetting

                    ' Stored as the raw cell value without Val, because this row holds an item
                    ' picked from ListBox1 rather than a number.
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabTrimConnection = DataGridView1(1, counter).Value


            End Select
        Next

        ' Runs after all rows are written, so the main cabinet is redrawn once with the complete
        ' new set of values.
        TelteDex2017.drawCabinetLocal(0)
    End Sub


    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged

    End Sub

    ''' <summary>
    ''' Fires whenever the current cell changes row or column. It switches the lower panel between
    ''' help text and the connection list, then redraws the preview for the entered row.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        If DataGridView1(0, e.RowIndex).Value Is Nothing Then Exit Sub ' Mono enters a row before its values are set (handle creation, Rows.Add): Settings_Load enters it once filled

        If checkVersionOK(202147) Then

            ' For the connection row, the list box is laid exactly over the help box. It is then
            ' refilled from the items of TelteDex2017.ComboBoxItem1, so it offers the same choices.
            If DataGridView1(0, DataGridView1.CurrentCell.RowIndex).Value = listSettings(11).nameSetting Then
                Me.ListBox1.Left = Me.RichTextBox1.Left
                Me.ListBox1.Width = Me.RichTextBox1.Width
                Me.ListBox1.Top = Me.RichTextBox1.Top
                Me.ListBox1.Height = Me.RichTextBox1.Height

                Me.RichTextBox1.Visible = False

                ' Cleared before filling, so entering the row repeatedly does not duplicate the
                ' items.
                ListBox1.Items.Clear()

                For Each ItemvB As Object In TelteDex2017.ComboBoxItem1.Items

                    ListBox1.Items.Add(ItemvB)

                Next

                Me.ListBox1.Visible = True


            Else

                ' Every other row brings back the help text and hides the list. The text itself is
                ' set by drawCabinet below.
                Me.RichTextBox1.Visible = True
                Me.ListBox1.Visible = False

            End If
        End If


        ' The preview is redrawn for every row entered, even when the version check skips the list
        ' box handling.
        drawCabinet()

    End Sub

    ''' <summary>
    ''' Raised from MyBase.OnLoad at the end of OnLoad.
    ''' </summary>
    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call fillList()

        ' Turning off the new-row placeholder after filling leaves the grid with exactly one row
        ' per named setting. The Rows.Count loop in fillParameter then meets no empty extra row.
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToOrderColumns = False

        If DataGridView1.CurrentCell IsNot Nothing Then DataGridView1_CellEnter(DataGridView1, New DataGridViewCellEventArgs(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex))
    End Sub

    ''' <summary>
    ''' Closes without calling fillParameter. Grid edits are discarded, and only the preview and
    ''' valListOfSettings have been changed.
    ''' </summary>
    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes all rows into the cabinet parameters and redraws the cabinet before the dialog
    ''' closes.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click

        fillParameter()


        Me.Close()
    End Sub

    ''' <summary>
    ''' Does nothing while there is no current cell. Otherwise it records the current row's numeric
    ''' value and clears the preview. It then rebuilds a fixed three-box cabinet and calls the
    ''' highlight drawer chosen by the row's description. Finally it sets the help text, view and
    ''' zoom.
    ''' </summary>
    Public Sub drawCabinet()

        Dim RowIndex As Integer

        If Not DataGridView1.CurrentCell Is Nothing Then

            RowIndex = DataGridView1.CurrentCell.RowIndex

            For counter As Integer = 0 To (Me.listSettings.Count - 1)

                ' Matching is by name, so the slot follows listSettings. This holds even when
                ' skipped empty names make grid row and list indices differ.
                If Me.listSettings(counter).nameSetting = DataGridView1(0, RowIndex).Value Then

                    ' Val stores the number, so a boolean row shows as 0 or 1 and the connection
                    ' row's text becomes 0 unless it starts with digits.
                    valListOfSettings(counter) = Val(DataGridView1(1, RowIndex).Value)

                End If

            Next

            ' Labels are cleared together with the entities, so nothing from the previous
            ' highlight remains.
            Me.ViewportLayout1.Entities.Clear()
            Me.ViewportLayout1.ActiveViewport.Labels.Clear()

            ' Cabinet side boxes are 19 wide, 500 deep and 200 high. The left side sits at x = 0
            ' and the right side at x = 481, giving an outer width of 481 + 19 = 500.
            Dim mesh19Pl4l As Entities.Mesh = Entities.Mesh.CreateBox(19, 500, 200, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)

            mesh19Pl4l.Translate(0, 0, 0)

            ' The tag in partDetails identifies each preview box. The order of the three Add calls
            ' also matters: drawAllPlinthlegs recolours the last three entities, assuming they are
            ' these cabinet boxes.
            mesh19Pl4l.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(mesh19Pl4l, 0, Color.Aqua)

            Dim mesh19Pl4r As Entities.Mesh = Entities.Mesh.CreateBox(19, 500, 200, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)

            mesh19Pl4r.Translate(481, 0, 0)

            mesh19Pl4r.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(mesh19Pl4r, 0, Color.Aqua)

            ' The top panel is 462 wide and sits at x = 19, so it fills the gap 19 + 462 = 481
            ' between the sides. At z = 181 its upper face is at 181 + 19 = 200, flush with the
            ' side tops.
            Dim mesh19Pl4top As Entities.Mesh = Entities.Mesh.CreateBox(462, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)

            mesh19Pl4top.Translate(19, 0, 181)

            mesh19Pl4top.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(mesh19Pl4top, 0, Color.Aqua)

            ' Picks the drawer by the row's description. Each drawer adds its parts after the
            ' three cabinet boxes, and several of them recolour entities by their position from
            ' the end of the list.
            If listSettings.Exists(Function(s) s.nameSetting = CStr(DataGridView1(0, RowIndex).Value)) Then
            Select Case DataGridView1(0, DataGridView1.CurrentCell.RowIndex).Value

                Case listSettings(0).nameSetting

                        drawPlinthHeight()

                        Me.RichTextBox1.Text = listSettings(0).textSetting

                Case listSettings(1).nameSetting

                        drawPlinthOffsetLeft()

                        Me.RichTextBox1.Text = listSettings(1).textSetting

                Case listSettings(2).nameSetting

                        drawPlinthOffsetRight()

                        Me.RichTextBox1.Text = listSettings(2).textSetting

                Case listSettings(3).nameSetting

                        drawPlinthOffsetFront()

                        Me.RichTextBox1.Text = listSettings(3).textSetting

                Case listSettings(4).nameSetting

                        drawPlinthOffsetBack()

                        Me.RichTextBox1.Text = listSettings(4).textSetting

                Case listSettings(5).nameSetting

                        drawPlinthPanelLeft()

                        Me.RichTextBox1.Text = listSettings(5).textSetting

                Case listSettings(6).nameSetting

                        drawPlinthPanelRight()

                        Me.RichTextBox1.Text = listSettings(6).textSetting

                Case listSettings(7).nameSetting

                        drawPlinthPanelfront()

                        Me.RichTextBox1.Text = listSettings(7).textSetting

                Case listSettings(8).nameSetting

                        drawPlinthPanelBack()

                        Me.RichTextBox1.Text = listSettings(8).textSetting

                Case listSettings(9).nameSetting

                        drawBefestigung()

                        Me.RichTextBox1.Text = listSettings(9).textSetting


                Case listSettings(10).nameSetting

                        drawBefestigungWidth()

                        Me.RichTextBox1.Text = listSettings(10).textSetting

                Case listSettings(11).nameSetting

                        drawBefestigung()

                        Me.RichTextBox1.Text = listSettings(11).textSetting

                Case listSettings(12).nameSetting

                        drawPlinthLegsOffsetFront()

                        Me.RichTextBox1.Text = listSettings(12).textSetting

                Case listSettings(13).nameSetting

                        drawPlinthLegsOffsetBack()

                        Me.RichTextBox1.Text = listSettings(13).textSetting

                Case listSettings(14).nameSetting

                        drawPlinthLegsFrontLeft()

                        Me.RichTextBox1.Text = listSettings(14).textSetting

                Case listSettings(15).nameSetting

                        drawPlinthLegsFrontRight()

                        Me.RichTextBox1.Text = listSettings(15).textSetting

                Case listSettings(16).nameSetting

                        drawPlinthLegsBackRight()

                        Me.RichTextBox1.Text = listSettings(16).textSetting

                Case listSettings(17).nameSetting

                        drawPlinthLegsBackLeft()

                        Me.RichTextBox1.Text = listSettings(17).textSetting

            End Select
            End If


            ' Runs after the drawer's own SetView calls, so this is the view left on screen for
            ' every row.
            ViewportLayout1.SetView(CType(11, viewType))
            ViewportLayout1.ZoomFit()

            ' Regen rebuilds the entities after the colour changes made by the drawers. Invalidate
            ' and Refresh repaint at once.
            ViewportLayout1.Entities.Regen()
            ViewportLayout1.Invalidate()
            ViewportLayout1.Refresh()

            ' ZoomFit runs a second time after regeneration and repaint, so the final framing uses
            ' the regenerated entities.
            ViewportLayout1.ZoomFit()

        End If

    End Sub

    ''' <summary>
    ''' Adds a 400 by 400 trim frame of four 100-high boxes on top of the cabinet at z = 200. Front
    ''' and back are 400 x 19 at y = 50 and y = 431. The sides are 19 x 400 at x = 50 and x = 431
    ''' (431 + 19 = 450 = 50 + 400). After the call, Count-4 is the front, Count-3 the right side,
    ''' Count-2 the left side and Count-1 the back. The panel drawers depend on this order.
    ''' </summary>
    Private Sub drawPlinth()

        Dim meshplinthtop As Entities.Mesh = Entities.Mesh.CreateBox(400, 19, 100, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)

        meshplinthtop.Translate(50, 50, 200)

        meshplinthtop.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshplinthtop, 0, Color.Aqua)

        Dim meshplinthtop2 As Entities.Mesh = Entities.Mesh.CreateBox(19, 400, 100, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)

        meshplinthtop2.Translate(431, 50, 200)

        meshplinthtop2.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshplinthtop2, 0, Color.Aqua)

        Dim meshplinthtop3 As Entities.Mesh = Entities.Mesh.CreateBox(19, 400, 100, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)

        meshplinthtop3.Translate(50, 50, 200)

        meshplinthtop3.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshplinthtop3, 0, Color.Aqua)

        Dim meshplinthtop4 As Entities.Mesh = Entities.Mesh.CreateBox(400, 19, 100, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)

        meshplinthtop4.Translate(50, 431, 200)

        meshplinthtop4.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshplinthtop4, 0, Color.Aqua)

    End Sub


    ''' <summary>
    ''' Expects to run directly after drawCabinet's three boxes. It makes those boxes translucent
    ''' (alpha 55), then adds four 50 x 50 x 100 legs on the floor at (50,50), (400,50), (400,400)
    ''' and (50,400). Afterwards the legs are Count-4 to Count-1 in that order.
    ''' </summary>
    Private Sub drawAllPlinthlegs()
        Me.ViewportLayout1.Entities(Me.ViewportLayout1.Entities.Count - 3).Color = Color.FromArgb(55, Color.Aqua)
        Me.ViewportLayout1.Entities(Me.ViewportLayout1.Entities.Count - 2).Color = Color.FromArgb(55, Color.Aqua)
        Me.ViewportLayout1.Entities(Me.ViewportLayout1.Entities.Count - 1).Color = Color.FromArgb(55, Color.Aqua)

        ' Regenerated before the legs are added, so the new transparency is applied to the cabinet
        ' boxes.
        Me.ViewportLayout1.Entities.Regen()

        Dim meshplinthsocket5 As Entities.Mesh = Entities.Mesh.CreateBox(50, 50, 100, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshplinthsocket5.Translate(50, 50, 0)
        meshplinthsocket5.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshplinthsocket5, 0, Color.Aqua)

        Dim meshplinthsocket6 As Entities.Mesh = Entities.Mesh.CreateBox(50, 50, 100, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshplinthsocket6.Translate(400, 50, 0)
        meshplinthsocket6.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshplinthsocket6, 0, Color.Aqua)

        Dim meshplinthsocket7 As Entities.Mesh = Entities.Mesh.CreateBox(50, 50, 100, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshplinthsocket7.Translate(400, 400, 0)
        meshplinthsocket7.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshplinthsocket7, 0, Color.Aqua)

        Dim meshplinthsocket8 As Entities.Mesh = Entities.Mesh.CreateBox(50, 50, 100, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshplinthsocket8.Translate(50, 400, 0)
        meshplinthsocket8.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshplinthsocket8, 0, Color.Aqua)

    End Sub


    ''' <summary>
    ''' Shows the trim height with a red arrow pointing up (+Z). It starts at x = 250, the middle of
    ''' the 500-wide cabinet, at the frame's lower edge z = 200, and 30 in front of the cabinet
    ''' front (y = 0).
    ''' </summary>
    Private Sub drawPlinthHeight()

        drawPlinth()

        Dim arrowHeight As Entities.Mesh = Entities.Mesh.CreateArrow(New Point3D(250, -30, 200),
                                        New Vector3D(0, 0, 1), 20, 80, 30, 20,
                                        12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)


        Me.ViewportLayout1.Entities.Add(arrowHeight, 0, Color.Red)

        ' Of these two calls only the second view remains, and drawCabinet sets its own view
        ' afterwards.
        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(0, viewType))

    End Sub
    '-----------------------------------------------------------------
    Private Sub drawPlinthOffsetLeft()

        drawPlinth()

        ' Left offset: the arrow starts at the outer left face (x = 0) and points +X toward the
        ' frame's left side at x = 50. It sits at z = 250, halfway up the 200 to 300 trim height.
        Dim arrowoffsetfront As Entities.Mesh = Entities.Mesh.CreateArrow(New Point3D(0, 50, 250),
                                        New Vector3D(1, 0, 0), 20, 80, 30, 20,
                                        12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)


        Me.ViewportLayout1.Entities.Add(arrowoffsetfront, 0, Color.Red)

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(0, viewType))

    End Sub

    Private Sub drawPlinthOffsetRight()

        drawPlinth()

        ' Right offset: mirror of the left one. The arrow starts at the outer right face x = 500
        ' and points -X toward the frame side ending at x = 450.
        Dim arrowoffsetright As Entities.Mesh = Entities.Mesh.CreateArrow(New Point3D(500, 50, 250),
                                        New Vector3D(-1, 0, 0), 20, 80, 30, 20,
                                        12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)


        Me.ViewportLayout1.Entities.Add(arrowoffsetright, 0, Color.Red)

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(0, viewType))

    End Sub

    Private Sub drawPlinthOffsetFront()

        drawPlinth()

        ' Front offset: the arrow starts at the cabinet front y = 0 and points +Y toward the front
        ' trim piece at y = 50.
        Dim arrowoffsetfront As Entities.Mesh = Entities.Mesh.CreateArrow(New Point3D(250, 0, 250),
                                        New Vector3D(0, 1, 0), 20, 80, 30, 20,
                                        12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)


        Me.ViewportLayout1.Entities.Add(arrowoffsetfront, 0, Color.Red)

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(0, viewType))

    End Sub

    Private Sub drawPlinthOffsetBack()


        drawPlinth()

        ' Back offset: the arrow starts at the cabinet back y = 500 and points -Y toward the back
        ' trim piece, which ends at y = 450.
        Dim arrowoffsetfront As Entities.Mesh = Entities.Mesh.CreateArrow(New Point3D(250, 500, 250),
                                        New Vector3D(0, -1, 0), 20, 80, 30, 20,
                                        12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)


        Me.ViewportLayout1.Entities.Add(arrowoffsetfront, 0, Color.Red)

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(0, viewType))

    End Sub


    '---------------------------------------------
    Private Sub drawPlinthPanelLeft()


        drawPlinth()

        ' Count-2 is the frame's left side at x = 50, the third box added by drawPlinth.
        Me.ViewportLayout1.Entities(Me.ViewportLayout1.Entities.Count - 2).Color = Color.Red

        Me.ViewportLayout1.Entities.Regen()

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(0, viewType))


    End Sub

    Private Sub drawPlinthPanelRight()


        drawPlinth()

        ' Count-3 is the frame's right side at x = 431.
        Me.ViewportLayout1.Entities(Me.ViewportLayout1.Entities.Count - 3).Color = Color.Red

        Me.ViewportLayout1.Entities.Regen()

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(0, viewType))


    End Sub

    Private Sub drawPlinthPanelfront()


        drawPlinth()

        ' Count-4 is the front piece at y = 50, the first box added by drawPlinth.
        Me.ViewportLayout1.Entities(Me.ViewportLayout1.Entities.Count - 4).Color = Color.Red

        Me.ViewportLayout1.Entities.Regen()

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(0, viewType))


    End Sub

    Private Sub drawPlinthPanelBack()


        drawPlinth()

        ' Count-1 is the back piece at y = 431, the last box added by drawPlinth.
        Me.ViewportLayout1.Entities(Me.ViewportLayout1.Entities.Count - 1).Color = Color.Red

        Me.ViewportLayout1.Entities.Regen()

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(0, viewType))


    End Sub

    ''' <summary>
    ''' Shows the connection panel. Only the 400 x 19 front trim piece is drawn, at (50,50,200). A
    ''' 400 x 150 x 19 panel lies flat at z = 200 from y = 70 to y = 220, directly behind it, and is
    ''' drawn red.
    ''' </summary>
    Private Sub drawBefestigung()


        Dim meshBefestigungBottom As Entities.Mesh = Entities.Mesh.CreateBox(400, 19, 100, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBefestigungBottom.Translate(50, 50, 200)
        meshBefestigungBottom.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBefestigungBottom, 0, Color.Aqua)

        Dim meshBefestigung As Entities.Mesh = Entities.Mesh.CreateBox(400, 150, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBefestigung.Translate(50, 70, 200)
        meshBefestigung.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBefestigung, 0, Color.Red)


        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(0, viewType))


    End Sub


    ''' <summary>
    ''' Same two parts as drawBefestigung but both in aqua. A red arrow from y = 70 along +Y marks
    ''' the panel's 150 depth instead.
    ''' </summary>
    Private Sub drawBefestigungWidth()

        Dim meshBefestigungBottom As Entities.Mesh = Entities.Mesh.CreateBox(400, 19, 100, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBefestigungBottom.Translate(50, 50, 200)
        meshBefestigungBottom.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBefestigungBottom, 0, Color.Aqua)

        Dim meshBefestigung As Entities.Mesh = Entities.Mesh.CreateBox(400, 150, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        meshBefestigung.Translate(50, 70, 200)
        meshBefestigung.EntityData = New partDetails(0, 0, "plinth", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(meshBefestigung, 0, Color.Aqua)

        Dim arrowsupport As Entities.Mesh = Entities.Mesh.CreateArrow(New Point3D(200, 70, 250),
                                        New Vector3D(0, 1, 0), 10, 120, 20, 20,
                                        12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)

        Me.ViewportLayout1.Entities.Add(arrowsupport, 0, Color.Red)


        ' Only one view call here. drawCabinet's later SetView decides the final view in any case.
        Me.ViewportLayout1.SetView(CType(36, viewType))


    End Sub

    '-------------------------------------------------------------
    '-------------------------------------------------------------------------------
    Private Sub drawPlinthLegsOffsetLeft()


        drawAllPlinthlegs()

        Dim arrowlegs4light As Entities.Mesh = Entities.Mesh.CreateArrow(New Point3D(20, 250, 50),
                                                New Vector3D(1, 0, 0), 10, 35, 20, 20,
                                                12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)

        Me.ViewportLayout1.Entities.Add(arrowlegs4light, 0, Color.Red)

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(4, viewType))


    End Sub


    ''' <summary>
    ''' Right leg offset: the arrow starts at x = 480 and points -X at z = 50, halfway up the
    ''' 100-high legs. The translucent cabinet from drawAllPlinthlegs keeps the legs visible.
    ''' </summary>
    Private Sub drawPlinthLegsOffsetRight()


        drawAllPlinthlegs()

        Dim arrowlegs4right As Entities.Mesh = Entities.Mesh.CreateArrow(New Point3D(480, 250, 50),
                                                New Vector3D(-1, 0, 0), 10, 35, 20, 20,
                                                12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)

        Me.ViewportLayout1.Entities.Add(arrowlegs4right, 0, Color.Red)

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(4, viewType))


    End Sub

    '
    '
    '-----------------------------------------
    Private Sub drawPlinthLegsOffsetFront()


        drawAllPlinthlegs()

        ' Front leg offset: the arrow starts at y = 0 and points +Y toward the front legs at y =
        ' 50.
        Dim arrowlegs4right As Entities.Mesh = Entities.Mesh.CreateArrow(New Point3D(250, 0, 50),
                                                New Vector3D(0, 1, 0), 10, 35, 20, 20,
                                                12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)

        Me.ViewportLayout1.Entities.Add(arrowlegs4right, 0, Color.Red)

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(4, viewType))


    End Sub

    Private Sub drawPlinthLegsOffsetBack()


        drawAllPlinthlegs()

        ' Back leg offset: the arrow starts at (500,500) and points -Y toward the back legs.
        Dim arrowlegs4right As Entities.Mesh = Entities.Mesh.CreateArrow(New Point3D(500, 500, 50),
                                                New Vector3D(0, -1, 0), 10, 35, 20, 20,
                                                12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)

        Me.ViewportLayout1.Entities.Add(arrowlegs4right, 0, Color.Red)

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(4, viewType))


    End Sub


    Private Sub drawPlinthLegsFrontLeft()
        'sockel_4ln_3_korpus_unten_1_Stoff_Leder_Umfangsnaehte
        drawAllPlinthlegs()
        ' Count-4 is the leg at (50,50), the first one added by drawAllPlinthlegs.
        Me.ViewportLayout1.Entities(Me.ViewportLayout1.Entities.Count - 4).Color = Color.Red

        Me.ViewportLayout1.Entities.Regen()

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(4, viewType))

    End Sub

    Private Sub drawPlinthLegsFrontRight()

        drawAllPlinthlegs()
        ' Count-3 is the leg at (400,50).
        Me.ViewportLayout1.Entities(Me.ViewportLayout1.Entities.Count - 3).Color = Color.Red

        Me.ViewportLayout1.Entities.Regen()

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(4, viewType))


    End Sub

    Private Sub drawPlinthLegsBackRight()
        'sockel_4ln_3_korpus_unten_1_Stoff_Leder_Umfangsnaehte

        drawAllPlinthlegs()
        ' Count-2 is the leg at (400,400).
        Me.ViewportLayout1.Entities(Me.ViewportLayout1.Entities.Count - 2).Color = Color.Red

        Me.ViewportLayout1.Entities.Regen()

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(4, viewType))

    End Sub

    Private Sub drawPlinthLegsBackLeft()

        drawAllPlinthlegs()
        ' Count-1 is the leg at (50,400), the last leg added.
        Me.ViewportLayout1.Entities(Me.ViewportLayout1.Entities.Count - 1).Color = Color.Red
        Me.ViewportLayout1.Entities.Regen()

        Me.ViewportLayout1.SetView(CType(36, viewType))
        Me.ViewportLayout1.SetView(CType(4, viewType))
    End Sub
    '-------------------------------------------------


    Private WithEvents txtmontant As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' Only the value column (index 1) gets the key filter. Editing the description column takes
    ''' the other branch.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing

        If Me.DataGridView1.CurrentCell.ColumnIndex = 1 Then

            ' The handler is attached to the editing text box that the grid supplies for this edit
            ' session.
            RemoveHandler CType(e.Control, DataGridViewTextBoxEditingControl).KeyPress, AddressOf txtmontant_keypress
            AddHandler CType(e.Control, DataGridViewTextBoxEditingControl).KeyPress, AddressOf txtmontant_keypress

        Else
            Try
                ' The exception handler absorbs any failure from removing the handler, so starting
                ' an edit in column 0 never raises an error.
                RemoveHandler txtmontant.KeyPress, AddressOf txtmontant_keypress
            Catch ex As Exception

            End Try


        End If


    End Sub

    ''' <summary>
    ''' Filters keystrokes in the value editor by the current row index. Rows 200 and 1000 allow
    ''' only 0 to 4; the else branch lists digits, comma and period.
    ''' </summary>
    Private Sub txtmontant_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmontant.KeyPress


        Dim UseCase As String = ""

        If Me.DataGridView1.CurrentCell.RowIndex = 200 Then
            UseCase = "01234"
        ElseIf Me.DataGridView1.CurrentCell.RowIndex = 1000 Then
            UseCase = "01234"
        Else
            UseCase = "0123456789,."

        End If

        ' By De Morgan this condition is true only when the row index is 200 or 1000. For any
        ' other row the key passes through unchanged and the cell is edited normally.
        If Not (Me.DataGridView1.CurrentCell.RowIndex <> 200 And
            Me.DataGridView1.CurrentCell.RowIndex <> 1000 And
            Me.DataGridView1.CurrentCell.RowIndex <> 1000) Then


            ' InStr returns 0 when the key is not in the allowed set. The key is then replaced
            ' with ChrW(0), so no character reaches the cell.
            If InStr(UseCase, e.KeyChar) = 0 Then
                e.KeyChar = ChrW(0)
            Else


                ' An allowed key replaces the whole cell value and commits the edit immediately,
                ' so such a cell holds one character. For example, pressing 3 over "1" stores "3"
                ' and redraws the preview.
                If Me.DataGridView1.CurrentCell.Value <> e.KeyChar Then

                    Me.DataGridView1.CurrentCell.Value = e.KeyChar
                    Me.DataGridView1.EndEdit()

                    drawCabinet()       'draw cabinet element
                Else
                    ' Pressing the same character as the current value only ends the edit, without
                    ' a redraw.
                    Me.DataGridView1.EndEdit()

                End If

            End If

        End If


    End Sub

    ''' <summary>
    ''' Copies the picked connection item into the value cell. This applies only while the current
    ''' row is the connection setting.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged


        If Me.DataGridView1(0, Me.DataGridView1.CurrentCell.RowIndex).Value = listSettings(11).nameSetting Then

            ' Writes to grid row 11 directly, which assumes grid rows follow listSettings order.
            ' fillParameter later stores this item unparsed as cabTrimConnection.
            Me.DataGridView1(1, 11).Value = Me.ListBox1.SelectedItem


        End If


    End Sub

End Class
