Imports cabOneFront = solriBex.cabAreaParameter.front
Imports cabOneArea = solriBex.cabArea
''' <summary>
''' Edits the settings of one cabinet front in a two-column grid and shows a 3D preview of the
''' cabinet for whichever setting row is current. The constructor picks the renderer from INI
''' display keys; OnLoad sets up the material and viewport and then raises Load, whose handler fills
''' the grid through fillList. Entering a cell, or typing an accepted key in rows 1, 2 or 10, calls
''' drawCabinet, which clears the scene, rebuilds a fixed carcass and chooses one drawFront helper
''' by matching the row's name against listSettings entries 0 to 10. Save runs fillParameter, which
''' asks the main form to redraw, and closes.
''' </summary>
Public Class SettingsBack
    ''' <summary>
    ''' Each entry supplies the name for column 0, the value for column 1 and the help text.
    ''' drawCabinet tests entries 0 to 10 by position, so entry order decides which preview a row
    ''' gets, and a row whose name matches none of the earlier entries throws once the list has
    ''' fewer than 11 entries.
    ''' </summary>
    Public listSettings As New List(Of dataSettings)
    ''' <summary>
    ''' One value per setting. fillList writes it in the order of the named rows it adds, while
    ''' drawCabinet writes the slot of the listSettings entry whose name matches the current row, so
    ''' the two indexes agree only while every entry has a non-empty name.
    ''' </summary>
    Private valListOfSettings() As Object
    Private maxRows As Integer
    Private minCabinetRow As Integer
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Only the exact text "0" turns anti-aliasing off; any other value read from the Display
        ' section leaves it on.
        If INI.Lesen("Display", "Antialiasing", iniTelteDex) = "0" Then
            ViewportLayout1.AskForAntiAliasing = False
        Else
            ViewportLayout1.AskForAntiAliasing = True
        End If

        ' Same rule as above: only "0" turns hardware acceleration off.
        If INI.Lesen("Display", "HWAcceleration", iniTelteDex) = "0" Then
            ViewportLayout1.AskForHardwareAcceleration = False
        Else
            ViewportLayout1.AskForHardwareAcceleration = True
        End If

        ' Reverse of the two checks above: DirectX is chosen only for the exact value "1", and
        ' every other value gives OpenGL.
        If INI.Lesen("Display", "DirectX", iniTelteDex) = "1" Then
            ViewportLayout1.Renderer = devDept.Eyeshot.rendererType.DirectX
        Else
            ViewportLayout1.Renderer = devDept.Eyeshot.rendererType.OpenGL
        End If

        ' Unlock runs last in the constructor, after the renderer options are set and before
        ' OnLoad creates the control and its graphics.
        ViewportLayout1.Unlock("YOUR-EYESHOT-LICENSE-KEY")

    End Sub
    ''' <summary>
    ''' MyBase.OnLoad at the end is what raises the Load event, so Settings_Load and its fillList
    ''' run only after the material, display options and grid columns below are in place.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim pathName As String = texturePathName

        ' The control and its graphics are created before any material or display option is set,
        ' so all the settings that follow target a control that already exists.
        ViewportLayout1.CreateControl()
        ViewportLayout1.CreateGraphics()

        ' ----------- Material 1
        Dim mat As New devDept.Graphics.Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1, CType(System.Drawing.Image.FromFile(TelteDex2017.texturPathAhorn1, True), Bitmap))
        mat.Density = 0.0008
        ' The material built from the texture file is registered under the name "MatHolz".
        ' Image.FromFile throws when that file cannot be read, and because this happens before
        ' MyBase.OnLoad, the Load event and fillList would then not run.
        ViewportLayout1.Materials.Add(mat)

        ViewportLayout1.Shaded.ShowEdges = False
        ViewportLayout1.Shaded.ShadowMode = devDept.Graphics.shadowType.GroundShadow
        ViewportLayout1.Rendered.PlanarReflections = False
        ViewportLayout1.Rendered.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.None

        ' Active when shader effects are needed
        ViewportLayout1.UseShaders = True

        'Hide Origin
        ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        ViewportLayout1.ActiveViewport.Grid.Visible = False

        ' The scene starts empty; the first picture appears only when drawCabinet runs on a cell
        ' entry.
        ViewportLayout1.Entities.Clear()


        ' When startPelraToCustomer is set, the designer columns Description and Value are replaced
        ' by two unnamed columns with German headers. Every other method addresses columns by
        ' index 0 and 1, so the swap keeps them working, and it must happen before MyBase.OnLoad
        ' because fillList adds rows with two cells.
        If startPelraToCustomer Then
            DataGridView1.Columns.Clear()
            DataGridView1.Columns.Add("", "Beschreibung")
            DataGridView1.Columns.Add("", "Wert")
        End If
        MyBase.OnLoad(e)

    End Sub

    ''' <summary>
    ''' Rebuilds the grid rows from listSettings, one row per entry with a non-empty name, and
    ''' records each shown value in valListOfSettings.
    ''' </summary>
    Private Sub fillList()

        ' hotspotSelected must split on "_" into at least three parts, with parts 1 and 2 numeric;
        ' for example "x_2_0" picks area 2 and its front 0 of
        ' cabParameterList(cabParameterActive). CInt or the list lookup throws on anything else,
        ' before any grid row is touched.
        Dim splitValues As String() = Split(hotspotSelected, "_")

        Dim treeViewCountString As String() = Split(TelteDex2017.TreeView1.SelectedNode.Name, "_")

        Dim cabFront As cabOneFront = cabParameterList(cabParameterActive).cabAreaList(CInt(splitValues(1))).cabAreaParameters.fronts(CInt(splitValues(2)))

        listSettings.Clear()
        ' Entries 0 to 10 in the order drawCabinet previews them.
        listSettings.Add(New dataSettings(SettingsFrontText_HeightConst, My.Resources.flag_germany, SettingsFrontText_HeightHilfe1Const, If((cabFront.heightRatio = 0.0 Or cabFront.heightRatio = 1.0) And cabFront.heightFix > 10, cabFront.heightFix, cabFront.heightRatio)))
        listSettings.Add(New dataSettings(SettingsFrontText_InOnlayConst, My.Resources.flag_germany, SettingsFrontText_InOnlayHilfe0Const & vbNewLine & SettingsFrontText_InOnlayHilfe1Const, CStr(cabParameterList(cabParameterActive).cabAreaList(CInt(splitValues(1))).cabAreaParameters.Fronttype)))
        listSettings.Add(New dataSettings(SettingsFrontText_HandleConst, My.Resources.flag_germany, SettingsFrontText_HandleHilfe0Const & vbNewLine & SettingsFrontText_HandleHilfe1Const & vbNewLine & SettingsFrontText_HandleHilfe2Const & vbNewLine & SettingsFrontText_HandleHilfe3Const & vbNewLine & SettingsFrontText_HandleHilfe4Const, CStr(cabFront.handleType)))
        listSettings.Add(New dataSettings(SettingsFrontText_HandleSizeConst, My.Resources.flag_germany, SettingsFrontText_HandleSizeHilfe1Const, CStr(cabFront.distHoles)))
        listSettings.Add(New dataSettings(SettingsFrontText_HandleDistHorizontalConst, My.Resources.flag_germany, SettingsFrontText_HandleDistHorizontalHilfe1Const, CStr(cabFront.distHandleHorizontal)))
        listSettings.Add(New dataSettings(SettingsFrontText_HandleDistVerticalConst, My.Resources.flag_germany, SettingsFrontText_HandleDistVerticalHilfe1Const, CStr(cabFront.distHandleVertical)))
        listSettings.Add(New dataSettings(SettingsFrontText_HingeDistBottomConst, My.Resources.flag_germany, SettingsFrontText_HingeDistBottomHilfe1Const, CStr(cabParameterList(cabParameterActive).cabHingeDistBottom)))
        listSettings.Add(New dataSettings(SettingsFrontText_HingeDistTopConst, My.Resources.flag_germany, SettingsFrontText_HingeDistTopHilfe1Const, CStr(cabParameterList(cabParameterActive).cabHingeDistTop)))
        listSettings.Add(New dataSettings(SettingsFrontText_HingeMaxDistConst, My.Resources.flag_germany, SettingsFrontText_HingeMaxDistHilfe1Const, CStr(cabParameterList(cabParameterActive).cabHingeMaxDist)))
        listSettings.Add(New dataSettings(SettingsFrontText_HingeAddedWidthConst, My.Resources.flag_germany, SettingsFrontText_HingeAddedWidthHilfe1Const, CStr(cabParameterList(cabParameterActive).cabHingeMaxWidth)))
        listSettings.Add(New dataSettings(SettingsFrontText_DrawerWoodTypeConst, My.Resources.flag_germany, SettingsFrontText_DrawerWoodTypeHilfe0Const & vbNewLine & SettingsFrontText_DrawerWoodTypeHilfe1Const & vbNewLine & SettingsFrontText_DrawerWoodTypeHilfe2Const & vbNewLine & SettingsFrontText_DrawerWoodTypeHilfe3Const & vbNewLine & SettingsFrontText_DrawerWoodTypeHilfe4Const, CStr(cabParameterList(cabParameterActive).cabWoodenDrawerType)))
        maxRows = listSettings.Count
        minCabinetRow = 1

        Dim i As Integer = 0
        ' One slot per setting; VB accepts an upper bound of -1, which gives an empty array rather
        ' than an error when the list is empty.
        ReDim valListOfSettings(listSettings.Count - 1)
        If listSettings.Count > 0 Then
            ' Existing rows are removed only when there is something to add, so an empty list
            ' leaves the grid as it was.
            DataGridView1.Rows.Clear()

            For Each data As dataSettings In listSettings
                ' Entries with an empty name get no row and no slot, so i counts grid rows, not
                ' list entries.
                If data.nameSetting <> "" Then
                    ' Boolean settings stored as the strings "True" and "False" are shown as "1"
                    ' and "0", which suits the Val parsing used throughout the form; "True"
                    ' becomes "1", which drawFrontPosition treats as non-zero.
                    If data.valSetting = "True" Then
                        DataGridView1.Rows.Add(data.nameSetting, "1")
                    ElseIf data.valSetting = "False" Then
                        DataGridView1.Rows.Add(data.nameSetting, "0")
                    Else
                        DataGridView1.Rows.Add(data.nameSetting, data.valSetting)
                    End If
                    ' The help box is overwritten for every row, so after the loop it shows the
                    ' text of the last named entry until drawCabinet replaces it.
                    RichTextBox1.Text = data.textSetting
                    ' Stores the original string, for example "True", not the "1" shown in the
                    ' grid.
                    valListOfSettings(i) = data.valSetting
                    i += 1
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Runs when Save is pressed, just before the dialog closes. It walks the grid rows, selecting
    ''' each in turn and writing its value, matched by name, into the front, its area or the
    ''' cabinet as fillList read it, then backs the area up and calls TelteDex2017.drawCabinetLocal(0)
    ''' so the main view is redrawn from what cabParameterList now holds.
    ''' </summary>
    Private Sub fillParameter()

        ' Same hotspotSelected parsing and precondition as fillList; a malformed value throws
        ' here, and because ButtonX1_Click calls Close only afterwards, the dialog then stays
        ' open.
        Dim splitValues As String() = Split(hotspotSelected, "_")

        Dim treeViewCountString As String() = Split(TelteDex2017.TreeView1.SelectedNode.Name, "_")

        Dim cab As cabOneArea = cabParameterList(cabParameterActive).cabAreaList(CInt(splitValues(1)))
        Dim cabFront As cabOneFront = cabParameterList(cabParameterActive).cabAreaList(CInt(splitValues(1))).cabAreaParameters.fronts(CInt(splitValues(2)))

        ' ClearSelection before each Selected = True keeps exactly one row selected, so after the
        ' loop the last row is the selected one.
        For j As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
            DataGridView1.ClearSelection()
            DataGridView1.Rows(j).Selected = True

            ' A comma becomes a dot for Val, so "12,5" gives 12.5.
            Dim v As Double = Val(Replace(DataGridView1.Item(1, j).Value, ",", "."))
            If DataGridView1.Item(0, j).Value = listSettings(0).nameSetting Then 'height: above 10 fixed, else a ratio
                cabFront.heightFix = If(v > 10, v, 0)
                cabFront.heightRatio = If(v > 10, 0, If(v = 0, 1, v))
                cabFront.height = v
            ElseIf DataGridView1.Item(0, j).Value = listSettings(1).nameSetting Then
                cab.cabAreaParameters.Fronttype = v
            ElseIf DataGridView1.Item(0, j).Value = listSettings(2).nameSetting Then
                cabFront.handleType = v
            ElseIf DataGridView1.Item(0, j).Value = listSettings(3).nameSetting Then
                cabFront.distHoles = v
            ElseIf DataGridView1.Item(0, j).Value = listSettings(4).nameSetting Then
                cabFront.distHandleHorizontal = v
            ElseIf DataGridView1.Item(0, j).Value = listSettings(5).nameSetting Then
                cabFront.distHandleVertical = v
            ElseIf DataGridView1.Item(0, j).Value = listSettings(6).nameSetting Then
                cabParameterList(cabParameterActive).cabHingeDistBottom = v
            ElseIf DataGridView1.Item(0, j).Value = listSettings(7).nameSetting Then
                cabParameterList(cabParameterActive).cabHingeDistTop = v
            ElseIf DataGridView1.Item(0, j).Value = listSettings(8).nameSetting Then
                cabParameterList(cabParameterActive).cabHingeMaxDist = v
            ElseIf DataGridView1.Item(0, j).Value = listSettings(9).nameSetting Then
                cabParameterList(cabParameterActive).cabHingeMaxWidth = v
            ElseIf DataGridView1.Item(0, j).Value = listSettings(10).nameSetting Then
                cabParameterList(cabParameterActive).cabWoodenDrawerType = v
            End If
        Next

        ' The redraw builds the areas anew from the backup, so the edits go there first.
        cabDrawing.cabParameterBackup(cab.idCAprop, cab.idColumnprop, cab.idRowprop, cab.idCI, cab.idSubAreaprop, cab.idLevelprop, cab.cabAreaParameters.areaIDString)
        TelteDex2017.drawCabinetLocal(0)
    End Sub
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged

    End Sub

    ''' <summary>
    ''' Every move into a cell rebuilds the whole preview; nothing is kept between redraws.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        If DataGridView1(0, e.RowIndex).Value Is Nothing Then Exit Sub ' Mono enters a row before its values are set (handle creation, Rows.Add): Settings_Load enters it once filled
        drawCabinet()
    End Sub

    ''' <summary>
    ''' Runs from MyBase.OnLoad. Adding, deleting and reordering are turned off after fillList; with
    ''' AllowUserToAddRows off the grid has no blank new row, so RowCount counts only the setting
    ''' rows, which the "fewer than four rows" test in drawFrontNormal relies on.
    ''' </summary>
    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles Me.Load
        fillList()
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToOrderColumns = False
        If DataGridView1.CurrentCell IsNot Nothing Then DataGridView1_CellEnter(DataGridView1, New DataGridViewCellEventArgs(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex))
    End Sub

    ''' <summary>
    ''' Closes without calling fillParameter, so the main view is not redrawn; drawer-type values
    ''' that drawFrontDrawerType wrote into cabParameterList while previewing stay written.
    ''' </summary>
    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' fillParameter, including the main form's redraw, finishes before Close; if it throws, the
    ''' dialog stays open.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        fillParameter()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Redraws the preview for the current row. It first copies the edited value into
    ''' valListOfSettings, then rebuilds the carcass, then lets one helper add the parts that
    ''' illustrate the setting and sets the help text. Does nothing while no cell is current.
    ''' </summary>
    Public Sub drawCabinet()
        If Not (Me.DataGridView1.CurrentCell Is Nothing) Then

            Dim actRowIndex As Integer = DataGridView1.CurrentCell.RowIndex

            ' Matches by name, so the updated slot is the listSettings index of the entry. Val
            ' keeps only the leading number, so "12,5" becomes 12 and "abc" becomes 0.
            For i As Integer = 0 To listSettings.Count - 1 Step 1
                If listSettings(i).nameSetting = DataGridView1.Item(0, actRowIndex).Value Then
                    valListOfSettings(i) = Val(DataGridView1.Item(1, actRowIndex).Value)
                End If
            Next

            ' The whole scene, labels included, is rebuilt on every call.
            ViewportLayout1.Entities.Clear()
            ViewportLayout1.ActiveViewport.Labels.Clear()

            ' Left side, 19 x 500 x 1000 at the origin. Together with the parts below it forms a
            ' carcass 1500 wide, 500 deep (y 0..500) and 1000 high; every front is drawn at
            ' negative y, in front of it.
            Dim box As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            ' rechts
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' Right side at x=1481, so its outer face lands at 1481 + 19 = 1500, the overall
            ' width.
            box.Translate(1481, 0, 0)
            box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            ' Mitte Senkrecht
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 962, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' Middle divider, 962 high = 1000 - 2 x 19, standing on the bottom at z=19. x=740.5
            ' centres it, since 740.5 + 19/2 = 750 is half of 1500; it leaves a left opening x
            ' 19..740.5 and a right opening x 759.5..1481.
            box.Translate(740.5, 0, 19)
            box.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ' oben
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(1462, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' The top fits between the sides: 1462 = 1500 - 2 x 19, starting at x=19 and at z=981
            ' = 1000 - 19.
            box.Translate(19, 0, 981)
            box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            ' unten
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(1462, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' Bottom, the same size as the top, at z=0.
            box.Translate(19, 0, 0)
            box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            ' First-column value of the current row. The ElseIf chain below compares it with the
            ' listSettings names in order and stops at the first match, so two entries with the
            ' same name always show the first one's preview.
            Dim fv As Object = DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value


            ' Height, position, bottom hinge and drawer type (entries 0, 1, 6 and 10) draw their
            ' own fronts; the other branches first call drawFrontNormal for the standard front and
            ' handle, then add the arrow or part. A name matching nothing leaves only the carcass
            ' and keeps the old help text.
            If fv = listSettings(0).nameSetting Then 'height 
                drawFrontHeight()

                RichTextBox1.Text = listSettings(0).textSetting
            ElseIf fv = listSettings(1).nameSetting Then 'position
                drawFrontPosition()

                RichTextBox1.Text = listSettings(1).textSetting
            ElseIf fv = listSettings(2).nameSetting Then ' handle position from bottom
                drawFrontNormal()
                drawFrontHandle()
                RichTextBox1.Text = listSettings(2).textSetting
            ElseIf fv = listSettings(3).nameSetting Then ' handle size
                drawFrontNormal()
                drawFrontHandleSize()

                RichTextBox1.Text = listSettings(3).textSetting
            ElseIf fv = listSettings(4).nameSetting Then ' distance handle horizontal 
                drawFrontNormal()
                drawFrontHandleDistHor()

                RichTextBox1.Text = listSettings(4).textSetting
            ElseIf fv = listSettings(5).nameSetting Then ' distance handle vertical 
                drawFrontNormal()
                drawFrontHandleDistVer()

                RichTextBox1.Text = listSettings(5).textSetting
            ElseIf fv = listSettings(6).nameSetting Then ' hinge bottom
                drawFrontHingeDistBottom()

                RichTextBox1.Text = listSettings(6).textSetting
            ElseIf fv = listSettings(7).nameSetting Then ' hinge top
                drawFrontNormal()
                drawFrontHingeDistTop()

                RichTextBox1.Text = listSettings(7).textSetting
            ElseIf fv = listSettings(8).nameSetting Then ' hinge maximal distance
                drawFrontNormal()
                drawFrontHingeMaxDist()

                RichTextBox1.Text = listSettings(8).textSetting
            ElseIf fv = listSettings(9).nameSetting Then ' hinge adds width
                drawFrontNormal()
                drawFrontHingeAddHingeWidth()

                RichTextBox1.Text = listSettings(9).textSetting
            ElseIf fv = listSettings(10).nameSetting Then ' drawer type
                drawFrontDrawerType()

                RichTextBox1.Text = listSettings(10).textSetting
            End If

            ' ZoomFit runs once before regeneration and again after Regen, Invalidate and Refresh,
            ' so the final camera fits the scene as redrawn.
            ViewportLayout1.ZoomFit()


            ViewportLayout1.Entities.Regen()
            ViewportLayout1.Invalidate()
            ViewportLayout1.Refresh()
            ViewportLayout1.ZoomFit()

        End If
    End Sub
    ''' <summary>
    ''' Adds the standard left front, 730 x 19 x 980 at (10, -19, 10), spanning x 10..740 and z
    ''' 10..990, 19 in front of the carcass face at y=0. The handle at (700, -49, 822) is 30 deep,
    ''' so it ends exactly on the front face at y=-19, and its 128 height spans z 822..950.
    ''' </summary>
    Private Sub drawFrontNormal()
        'front
        Dim box As devDept.Eyeshot.Entities.Mesh

        ' With fewer than four rows there is no handle-type cell in row 2, so the default front
        ' and handle are drawn.
        If DataGridView1.RowCount < 4 Then
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(730, 19, 980, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            'front
            box.Translate(10, -19, 10)
            box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'handle
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, 30, 128, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(700, -49, 822)
            box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        Else
            ' Reads row 2 by position, so grid rows must stay in listSettings order. Type 4 is the
            ' full-width strip that drawFrontHandle draws at z 950..1000, so the front here is cut
            ' to 930 and ends at z=940, and no separate handle is added.
            Dim handletype As Double = Val(DataGridView1.Item(1, 2).Value)
            If handletype = 4 Then
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(730, 19, 930, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                'front
                box.Translate(10, -19, 10)
                box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            Else
                'front
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(730, 19, 980, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                box.Translate(10, -19, 10)
                box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

                ' Rows other than 2, 4 and 5 get the standard handle. Rows 4 and 5 get it moved
                ' 100 left and 100 down to (600, -49, 722), the same length as the arrows
                ' drawFrontHandleDistHor and drawFrontHandleDistVer add. Row 2 gets none, because
                ' drawFrontHandle adds the chosen shape.
                If DataGridView1.CurrentCell.RowIndex <> 2 And DataGridView1.CurrentCell.RowIndex <> 4 And DataGridView1.CurrentCell.RowIndex <> 5 Then
                    'handle
                    box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, 30, 128, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                    'handle
                    box.Translate(700, -49, 822)
                    box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
                ElseIf DataGridView1.CurrentCell.RowIndex <> 2 Then
                    'handle
                    box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, 30, 128, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                    'handle
                    box.Translate(600, -49, 722)
                    box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
                End If
            End If
        End If
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Front)
    End Sub
    ''' <summary>
    ''' Splits the left opening into two fronts with a gap of 10: the upper one 670 high at z=320
    ''' (320..990) and the lower one 300 high at z=10 (10..310), each with a 128 handle whose bottom
    ''' sits at z 822 and z 122. The red arrow starts at the lower edge z=10 at x=375, the middle of
    ''' the 730 front (10 + 730/2), and points up along the 300 front.
    ''' </summary>
    Private Sub drawFrontHeight()
        ' draw Cabinet Front an renew cabinet front part
        'front
        Dim box As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateBox(730, 19, 670, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        'front
        box.Translate(10, -19, 320)
        box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        'handle
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, 30, 128, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        'handle
        box.Translate(700, -49, 822)
        box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        'front
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(730, 19, 300, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        'front
        box.Translate(10, -19, 10)
        box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
        'handle
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, 30, 128, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        'handle
        box.Translate(700, -49, 122)
        box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        'Arrow areaHeigth
        Dim curveLine As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(375, -30, 10), New devDept.Geometry.Vector3D(0, 0, 1), 20, 250, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.BottomLeft)
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Front)
    End Sub

    ''' <summary>
    ''' Any value Val reads as non-zero gives the second box; text Val reads as 0 gives the first.
    ''' For 0 the front is 741.5 wide from x=10, reaching x=751.5, over the left side and 11 of the
    ''' divider's 19 (740.5..759.5). Otherwise it is 711.5 wide at (24, 24), spanning x 24..735.5
    ''' and z 24..976, entirely inside the opening x 19..740.5, z 19..981.
    ''' </summary>
    Private Sub drawFrontPosition()
        Dim box As devDept.Eyeshot.Entities.Mesh
        If Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value) = 0 Then
            'front
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(741.5, 19, 980, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            'front
            box.Translate(10, -19, 10)
            box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Red)
        Else
            'front
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(711.5, 19, 952, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            'front
            box.Translate(24, -19, 24)
            box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Red)
        End If
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Front)
    End Sub
    ''' <summary>
    ''' The current value picks the handle shape: 1 is an 8 x 8 knob at z 950..958; 2 the vertical
    ''' 128 bar at z 822..950; 3 a horizontal 128 bar at x 572..700, z 950..958, ending where the
    ''' knob starts; 4 a 750-wide strip over x 0..750, z 950..1000, at y -1..18. 0 and values above
    ''' 4 add nothing. drawFrontNormal draws no handle for row 2, so the chosen shape is the only
    ''' one.
    ''' </summary>
    Private Sub drawFrontHandle()

        'handle
        Dim box As devDept.Eyeshot.Entities.Mesh
        If Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value) <> 0 Then
            If Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value) = 1 Then

                box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, 30, 8, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                'handle
                box.Translate(700, -49, 950)
                box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(box, 0, Color.Red)

            ElseIf Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value) = 2 Then

                box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, 30, 128, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                'handle
                box.Translate(700, -49, 822)
                box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(box, 0, Color.Red)

            ElseIf Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value) = 3 Then


                box = devDept.Eyeshot.Entities.Mesh.CreateBox(128, 30, 8, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                'handle
                box.Translate(572, -49, 950)
                box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(box, 0, Color.Red)

            ElseIf Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value) = 4 Then

                'handle
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(750, 19, 50, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                'handle
                box.Translate(0, -1, 950)
                box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(box, 0, Color.Red)
            End If
        End If
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Front)
    End Sub
    ''' <summary>
    ''' Arrow along z starting at 822, the bottom of the standard handle, placed at x=730, beside
    ''' the handle which spans x 700..708.
    ''' </summary>
    Private Sub drawFrontHandleSize()
        'handle
        Dim box As devDept.Eyeshot.Entities.Mesh
        'Arrow handle height
        box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(730, -30, 822), New devDept.Geometry.Vector3D(0, 0, 1), 20, 78, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Front)
    End Sub
    ''' <summary>
    ''' Arrow from the front's right edge at x=740 pointing left, length 100, at z=850, the top of
    ''' the handle that drawFrontNormal moved to z 722..850 for this row.
    ''' </summary>
    Private Sub drawFrontHandleDistHor()
        Dim box As devDept.Eyeshot.Entities.Mesh
        'Arrow horizontal handle distance
        box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(740, -30, 850), New devDept.Geometry.Vector3D(-1, 0, 0), 10, 100, 20, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Front)
    End Sub
    ''' <summary>
    ''' Arrow pointing down from z=980, 10 below the front's top edge at 990, with length 100, at
    ''' x=600, the left edge of the moved handle.
    ''' </summary>
    Private Sub drawFrontHandleDistVer()
        'handle
        Dim box As devDept.Eyeshot.Entities.Mesh
        'Arrow vertical handle distance
        box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(600, -30, 980), New devDept.Geometry.Vector3D(0, 0, -1), 10, 100, 20, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Front)
    End Sub
    ''' <summary>
    ''' Does not use drawFrontNormal; draws a front over the right opening instead, 730 x 19 x 985
    ''' at (760, -19, 5), spanning x 760..1490 and z 5..990. Its alpha of 50 lets the hinge
    ''' cylinders show, since they lie inside the front's thickness (y -15..0 within -19..0). The
    ''' handle sits at x=1450 near the right edge.
    ''' </summary>
    Private Sub drawFrontHingeDistBottom()
        Dim box As devDept.Eyeshot.Entities.Mesh
        ' transparent
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(730, 19, 985, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        'front
        box.Translate(760, -19, 5)
        box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        'handle
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, 30, 128, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        'handle
        box.Translate(1450, -49, 822)
        box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        'hinge centerline bottom
        Dim curveLine As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(770, -30, 10), New devDept.Geometry.Vector3D(0, 0, 1), 20, 100, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ' Arrow from z=10 running up 100 at x=770, toward the hinge centred at z=150.
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)

        ' hinge to show 
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(17.5, New devDept.Geometry.Point3D(800, -15, 150), New devDept.Geometry.Point3D(800, 0, 150), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ' A hinge is drawn as a cup of radius 17.5 centred at x=800 and two radius-4 screw holes
        ' at x=775, 16 below and above the cup centre (134 and 166); the other hinge previews
        ' repeat this three-cylinder pattern at other heights.
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 134), New devDept.Geometry.Point3D(775, 0, 134), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 166), New devDept.Geometry.Point3D(775, 0, 166), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)

        ViewportLayout1.SetView(devDept.Eyeshot.viewType.BottomLeft)
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Front)
    End Sub
    ''' <summary>
    ''' Same front and handle as the bottom case, but the hinge sits near the top: cup at z=850,
    ''' screws at 834 and 866, and the arrow runs 100 down from z=990.
    ''' </summary>
    Private Sub drawFrontHingeDistTop()
        Dim box As devDept.Eyeshot.Entities.Mesh
        ' transparent
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(730, 19, 985, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        'front
        box.Translate(760, -19, 5)
        box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        'handle
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, 30, 128, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        'handle
        box.Translate(1450, -49, 822)
        box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        'hinge centerline top
        Dim curveLine As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(770, -30, 990), New devDept.Geometry.Vector3D(0, 0, -1), 20, 100, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)

        ' hinge to show 
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(17.5, New devDept.Geometry.Point3D(800, -15, 850), New devDept.Geometry.Point3D(800, 0, 850), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 834), New devDept.Geometry.Point3D(775, 0, 834), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 866), New devDept.Geometry.Point3D(775, 0, 866), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)

        ViewportLayout1.SetView(devDept.Eyeshot.viewType.BottomLeft)
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Front)
    End Sub
    ''' <summary>
    ''' Shows both hinges, at z=150 and z=850, with two arrows of length 200 pointing away from the
    ''' middle: one down from z=390, one up from z=610, leaving 220 between their starts around
    ''' z=500.
    ''' </summary>
    Private Sub drawFrontHingeMaxDist()
        Dim box As devDept.Eyeshot.Entities.Mesh

        ' transparent
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(730, 19, 985, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        'front
        box.Translate(760, -19, 5)
        box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        'handle
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, 30, 128, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        'handle
        box.Translate(1450, -49, 822)
        box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        'hinge Maximum hinge bottom
        Dim curveLine As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(770, -30, 390), New devDept.Geometry.Vector3D(0, 0, -1), 20, 200, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        ' hinge to show bottom
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(17.5, New devDept.Geometry.Point3D(800, -15, 150), New devDept.Geometry.Point3D(800, 0, 150), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 134), New devDept.Geometry.Point3D(775, 0, 134), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 166), New devDept.Geometry.Point3D(775, 0, 166), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)

        'Maximum hinge top
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(770, -30, 610), New devDept.Geometry.Vector3D(0, 0, 1), 20, 200, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)

        ' hinge to show top
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(17.5, New devDept.Geometry.Point3D(800, -15, 850), New devDept.Geometry.Point3D(800, 0, 850), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 834), New devDept.Geometry.Point3D(775, 0, 834), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 866), New devDept.Geometry.Point3D(775, 0, 866), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)

        ViewportLayout1.SetView(devDept.Eyeshot.viewType.BottomLeft)
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Front)
    End Sub
    ''' <summary>
    ''' Shows three hinges, the extra one at z=500 midway between 150 and 850, with two horizontal
    ''' arrows at z=0 pointing apart, from x=1000 to the left and from x=1250 to the right.
    ''' </summary>
    Private Sub drawFrontHingeAddHingeWidth()
        Dim box As devDept.Eyeshot.Entities.Mesh

        ' transparent
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(730, 19, 985, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)

        'front
        box.Translate(760, -19, 5)
        box.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.FromArgb(50, 255, 0, 0))
        'handle
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, 30, 128, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)

        'handle
        box.Translate(1450, -49, 822)
        box.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ' hinge add hinge width bottom
        Dim curveLine As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(1000, -30, 0), New devDept.Geometry.Vector3D(-1, 0, 0), 20, 200, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)

        ' hinge to show bottom
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(17.5, New devDept.Geometry.Point3D(800, -15, 150), New devDept.Geometry.Point3D(800, 0, 150), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 134), New devDept.Geometry.Point3D(775, 0, 134), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 166), New devDept.Geometry.Point3D(775, 0, 166), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)

        'hinge add hinge width top
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(1250, -30, 0), New devDept.Geometry.Vector3D(1, 0, 0), 20, 200, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)

        ' hinge to show top
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(17.5, New devDept.Geometry.Point3D(800, -15, 850), New devDept.Geometry.Point3D(800, 0, 850), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 834), New devDept.Geometry.Point3D(775, 0, 834), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 866), New devDept.Geometry.Point3D(775, 0, 866), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)

        ' hinge middle
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(17.5, New devDept.Geometry.Point3D(800, -15, 500), New devDept.Geometry.Point3D(800, 0, 500), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 484), New devDept.Geometry.Point3D(775, 0, 484), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)
        curveLine = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, New devDept.Geometry.Point3D(775, -15, 516), New devDept.Geometry.Point3D(775, 0, 516), 12, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.None)
        ViewportLayout1.Entities.Add(curveLine, 0, Color.Red)


        ViewportLayout1.SetView(devDept.Eyeshot.viewType.BottomLeft)
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Front)
    End Sub
    ''' <summary>
    ''' Builds a drawer preview for the type in the current row and, for types 1 to 6, writes the
    ''' type into cabParameterList(cabParameterActive) at once, before Save. X runs across (sides
    ''' from x=29 and x=455), Y is the depth and Z the height, starting at z=425.
    ''' </summary>
    Private Sub drawFrontDrawerType()
        Dim box As devDept.Eyeshot.Entities.Mesh

        ' schubtaschenHoehe is used along Y and schubtaschenBreite along Z; most parts take
        ' schubtaschenHoehe - 50 = 450 as depth and 200 as height.
        Dim schubtaschenHoehe As Double = 500
        Dim schubtaschenBreite As Double = 200
        ' Int floors after Val, so "2.7" becomes 2. "-1" goes to Case Else but matches no branch
        ' below, and so does any value of 7 or more: only the two sides are drawn.
        Dim drawerType As Integer = CInt(Int(Val(DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value)))

        Select Case drawerType
            ' Type 0 is one solid 700 x 450 x 200 block from x=29, made not selectable through the
            ' entity just added at Count - 1; neither drawer-type field is written.
            Case 0
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(700, schubtaschenHoehe - 50, schubtaschenBreite, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                'ein Block
                box.Translate(29, 0, 425)
                box.EntityData = New partDetails(0, 0, "drawerbox", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
                ViewportLayout1.Entities(ViewportLayout1.Entities.Count - 1).Selectable = False
            Case Else
                ' Left side, 16 thick, at x=29.
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(16, schubtaschenHoehe - 50, schubtaschenBreite, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                box.Translate(29, 0, 425)
                '+ has higher preference than <<DirectCast>>
                If (drawerType = 3) Then
                    ' Type 3 moves vertices 0, 1, 4 and 5 of each side 16 along Y; its front below
                    ' is 442 = 410 + 2 x 16 wide from x=29, running across the outer width of both
                    ' sides.
                    DirectCast(box.Vertices(0), devDept.Geometry.Point2D).Y = DirectCast(box.Vertices(0), devDept.Geometry.Point2D).Y + 16
                    DirectCast(box.Vertices(1), devDept.Geometry.Point2D).Y = DirectCast(box.Vertices(1), devDept.Geometry.Point2D).Y + 16
                    DirectCast(box.Vertices(4), devDept.Geometry.Point2D).Y = DirectCast(box.Vertices(4), devDept.Geometry.Point2D).Y + 16
                    DirectCast(box.Vertices(5), devDept.Geometry.Point2D).Y = DirectCast(box.Vertices(5), devDept.Geometry.Point2D).Y + 16
                ElseIf (drawerType >= 4) Then

                    ' Types 4 and up move vertices 1, 2, 5 and 6 of the left side 8 in -X, and the
                    ' right side below moves vertices 0, 3, 4 and 7 by +8.
                    DirectCast(box.Vertices(1), devDept.Geometry.Point2D).X = DirectCast(box.Vertices(1), devDept.Geometry.Point2D).X - 8
                    DirectCast(box.Vertices(2), devDept.Geometry.Point2D).X = DirectCast(box.Vertices(2), devDept.Geometry.Point2D).X - 8
                    DirectCast(box.Vertices(5), devDept.Geometry.Point2D).X = DirectCast(box.Vertices(5), devDept.Geometry.Point2D).X - 8
                    DirectCast(box.Vertices(6), devDept.Geometry.Point2D).X = DirectCast(box.Vertices(6), devDept.Geometry.Point2D).X - 8

                    box.Vertices(4).Z = box.Vertices(4).Z
                    box.Vertices(5).Z = box.Vertices(5).Z
                    box.Vertices(6).Z = box.Vertices(6).Z
                    box.Vertices(7).Z = box.Vertices(7).Z
                End If

                box.EntityData = New partDetails(0, 0, "drawersidel", 0, 0, 0, 0, 0, 0, 0, 0)
                ' Types 1 to 3 are drawn in aqua, 4 and up in gray.
                If drawerType < 4 Then
                    ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
                Else
                    ViewportLayout1.Entities.Add(box, 0, Color.Gray)
                End If
                'right
                box = devDept.Eyeshot.Entities.Mesh.CreateBox(16, schubtaschenHoehe - 50, schubtaschenBreite, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                ' Right side at x=455, so the inner gap between the sides is 455 - (29 + 16) =
                ' 410, the width of the type 1 back and front, and its outer face at 471 matches
                ' the end of the 442-wide fronts from x=29.
                box.Translate(455, 0, 425)

                If drawerType = 3 Then
                    DirectCast(box.Vertices(0), devDept.Geometry.Point2D).Y = DirectCast(box.Vertices(0), devDept.Geometry.Point2D).Y + 16
                    DirectCast(box.Vertices(1), devDept.Geometry.Point2D).Y = DirectCast(box.Vertices(1), devDept.Geometry.Point2D).Y + 16
                    DirectCast(box.Vertices(4), devDept.Geometry.Point2D).Y = DirectCast(box.Vertices(4), devDept.Geometry.Point2D).Y + 16
                    DirectCast(box.Vertices(5), devDept.Geometry.Point2D).Y = DirectCast(box.Vertices(5), devDept.Geometry.Point2D).Y + 16
                ElseIf (drawerType >= 4) Then
                    DirectCast(box.Vertices(0), devDept.Geometry.Point2D).X = DirectCast(box.Vertices(0), devDept.Geometry.Point2D).X + 8
                    DirectCast(box.Vertices(3), devDept.Geometry.Point2D).X = DirectCast(box.Vertices(3), devDept.Geometry.Point2D).X + 8
                    DirectCast(box.Vertices(4), devDept.Geometry.Point2D).X = DirectCast(box.Vertices(4), devDept.Geometry.Point2D).X + 8
                    DirectCast(box.Vertices(7), devDept.Geometry.Point2D).X = DirectCast(box.Vertices(7), devDept.Geometry.Point2D).X + 8

                    box.Vertices(4).Z = box.Vertices(4).Z
                    box.Vertices(5).Z = box.Vertices(5).Z
                    box.Vertices(6).Z = box.Vertices(6).Z
                    box.Vertices(7).Z = box.Vertices(7).Z

                End If
                box.EntityData = New partDetails(0, 0, "drawersider", 0, 0, 0, 0, 0, 0, 0, 0)
                If drawerType < 4 Then
                    ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
                Else
                    ViewportLayout1.Entities.Add(box, 0, Color.Gray)
                End If
        End Select

        ' combination of boxes to drawer
        If drawerType = 1 Then
            'back
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, schubtaschenBreite, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' Type 1: back 410 wide fitted between the sides at y 434..450, since 500 - 16 - 50 =
            ' 434 puts it flush with the rear of the 450-deep sides; the front is also 410 wide
            ' between the sides, at y=0.
            box.Translate(45, schubtaschenHoehe - 16 - 50, 425)
            box.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'front
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, schubtaschenBreite, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(45, 0, 425)
            box.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront, 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'bottom
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(430, schubtaschenHoehe - 50 - 12, 8, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' Bottom 430 x 438 x 8 at (35, 6, 440): it spans x 35..465, 10 into each side, and y
            ' 6..444, as 438 = 500 - 50 - 12 leaves 6 at each end; it sits at z 440..448, 15 above
            ' the lower edge of the sides.
            box.Translate(35, 6, 440)
            box.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'globale variable for sektion
            cabParameterList(cabParameterActive).cabWoodenDrawerType = drawerType
            ' Types 1 to 3 store the type in cabWoodenDrawerType and reset cabSystemDrawerType to
            ' 0; types 4 to 6 do the reverse, so after previewing any of them at most one field is
            ' non-zero, while type 0 and unmatched types leave both as they were.
            cabParameterList(cabParameterActive).cabSystemDrawerType = 0
        ElseIf drawerType = 3 Then

            'back
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, schubtaschenBreite, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' Type 3 differs from type 1 only in its front, 442 wide from x=29, across both sides
            ' instead of between them.
            box.Translate(45, schubtaschenHoehe - 16 - 50, 425)
            box.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'front
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(442, 16, schubtaschenBreite, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(29, 0, 425)
            box.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront, 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'bottom
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(430, schubtaschenHoehe - 50 - 12, 8, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(35, 6, 440)
            box.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'globale variable for sektion
            cabParameterList(cabParameterActive).cabWoodenDrawerType = drawerType
            cabParameterList(cabParameterActive).cabSystemDrawerType = 0

        ElseIf drawerType = 2 Then

            'back
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, schubtaschenBreite - 23, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' Type 2: back and front are 200 - 23 = 177 high and start at z=448, on top of the
            ' 8-thick bottom at z 440..448, reaching 625, the top of the sides; the bottom here
            ' runs the full 450 depth from y=0.
            box.Translate(45, schubtaschenHoehe - 16 - 50, 448)
            box.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'front
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, schubtaschenBreite - 23, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(45, 0, 448)
            box.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront, 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'bottom 
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(430, schubtaschenHoehe - 50, 8, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(35, 0, 440)
            box.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'globale variable for sektion
            cabParameterList(cabParameterActive).cabWoodenDrawerType = drawerType
            cabParameterList(cabParameterActive).cabSystemDrawerType = 0

        ElseIf drawerType = 4 Then

            'back
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, schubtaschenBreite - 23, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' Type 4: back as in type 2; the front is one 442 x 8 gray panel across both sides
            ' from x=29, and the bottom is 500 - 58 = 442 deep, starting at y=8 behind that front.
            box.Translate(45, schubtaschenHoehe - 16 - 50, 448)
            box.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'front
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(442, 8, schubtaschenBreite, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(29, 0, 425)
            box.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront, 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Gray)
            'bottom 
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(430, schubtaschenHoehe - 58, 8, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(35, 8, 440)
            box.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'globale variable for sektion
            cabParameterList(cabParameterActive).cabWoodenDrawerType = 0
            cabParameterList(cabParameterActive).cabSystemDrawerType = drawerType

        ElseIf drawerType = 5 Then

            'back
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, schubtaschenBreite - 23, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' Type 5 is type 4 plus two 8 x 450 x 10 gray rails along the top edge, z 615..625
            ' (425 + 200 - 10), at x=37 and x=463.
            box.Translate(45, schubtaschenHoehe - 16 - 50, 448)
            box.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'front
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(442, 8, schubtaschenBreite, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(29, 0, 425)
            box.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront, 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Gray)
            'bottom 
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(430, schubtaschenHoehe - 58, 8, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(35, 8, 440)
            box.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'drawerboxrail left
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, schubtaschenHoehe - 50, 10, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(37, 0, 425 + schubtaschenBreite - 10)
            box.EntityData = New partDetails(0, 0, "drawerrail", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Gray)
            'drawerboxrail right
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, schubtaschenHoehe - 50, 10, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(463, 0, 425 + schubtaschenBreite - 10)
            box.EntityData = New partDetails(0, 0, "drawerrail", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Gray)

            'globale variable for sektion
            cabParameterList(cabParameterActive).cabWoodenDrawerType = 0
            cabParameterList(cabParameterActive).cabSystemDrawerType = drawerType

        ElseIf drawerType = 6 Then

            'back
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(410, 16, schubtaschenBreite - 13, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' Type 6 is type 5 with a back 187 high (200 - 13) and two gray inlays 200/3 ≈ 66.7
            ' high, starting one third up at z ≈ 491.7.
            box.Translate(45, schubtaschenHoehe - 16 - 50, 448)
            box.EntityData = New partDetails(0, 0, "drawerback", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'front
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(442, 8, schubtaschenBreite, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(29, 0, 425)
            box.EntityData = New partDetails(0, 0, cabConstants.nameDrawerFront, 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Gray)
            'bottom 
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(430, schubtaschenHoehe - 58, 8, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(35, 8, 440)
            box.EntityData = New partDetails(0, 0, "drawerbottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Aqua)
            'drawerboxrail left
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, schubtaschenHoehe - 50, 10, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(37, 0, 425 + schubtaschenBreite - 10)
            box.EntityData = New partDetails(0, 0, "drawerrail", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Gray)
            'drawerboxrail right
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, schubtaschenHoehe - 50, 10, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(463, 0, 425 + schubtaschenBreite - 10)
            box.EntityData = New partDetails(0, 0, "drawerrail", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Gray)
            'drawerinlay
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, schubtaschenHoehe - 50, schubtaschenBreite / 3, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(37, 0, 425 + (schubtaschenBreite / 3))
            box.EntityData = New partDetails(0, 0, "drawerinlay", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Gray)
            'drawerinlay
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(8, schubtaschenHoehe - 50, schubtaschenBreite / 3, devDept.Eyeshot.Entities.Mesh.natureType.RichSmooth, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            box.Translate(463, 0, 425 + (schubtaschenBreite / 3))
            box.EntityData = New partDetails(0, 0, "drawerinlay", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(box, 0, Color.Gray)

            'globale variable for sektion
            cabParameterList(cabParameterActive).cabWoodenDrawerType = 0
            cabParameterList(cabParameterActive).cabSystemDrawerType = drawerType
        End If

        ViewportLayout1.Entities.Add(box, 0, Color.Red)
        ' The drawer preview ends in the Right view, while the other previews end in Front.
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Right)
    End Sub
    Private WithEvents txtmontant As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Editing the value column attaches txtmontant_keypress to the text box the grid shows for
    ''' editing, so key filtering applies only while column 1 is edited.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        If DataGridView1.CurrentCell.ColumnIndex = 1 Then
            AddHandler CType(e.Control, DataGridViewTextBoxEditingControl).KeyPress, AddressOf txtmontant_keypress
        Else
            Try
                RemoveHandler txtmontant.KeyPress, AddressOf txtmontant_keypress
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Filters keys only in rows 1, 2 and 10, which drawCabinet maps to position, handle type and
    ''' drawer type; other rows take any key. Rows 2 and 10 accept one of 0 to 4, row 1 a digit,
    ''' comma or period. A rejected key, Backspace included, becomes ChrW(0) and is not typed.
    ''' </summary>
    Private Sub txtmontant_keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtmontant.KeyPress
        Dim allowedChars As String = ""
        If DataGridView1.CurrentCell.RowIndex = 2 Then
            allowedChars = "01234"
        ElseIf DataGridView1.CurrentCell.RowIndex = 10 Then
            allowedChars = "01234"
        Else
            allowedChars = "0123456789,."
        End If

        ' True exactly when the row is 1, 2 or 10: the Not of "not 2 and not 1 and not 10".
        If Not (DataGridView1.CurrentCell.RowIndex <> 2 And DataGridView1.CurrentCell.RowIndex <> 1 And DataGridView1.CurrentCell.RowIndex <> 10) Then
            If InStr(allowedChars, CStr(e.KeyChar)) = 0 Then
                e.KeyChar = ChrW(0)
            Else
                ' An accepted key replaces the whole cell value with that one character, commits
                ' the edit and redraws at once; pressing 3 in row 2 sets "3" and drawCabinet shows
                ' the horizontal handle. Pressing the key the cell already holds only ends the
                ' edit, with no redraw.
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

End Class
