Imports System.Drawing.Imaging
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot
Imports RestSharp
Imports System.Web
Imports Newtonsoft.Json
Imports System.Xml.Serialization
Imports Newtonsoft.Json.Linq
Imports System.IO.Path
Imports System.Net.Http
Imports devDept.Serialization
Imports System.Deployment.Application
Imports DevComponents.DotNetBar

''' <summary>
''' Dialog that edits one cabinet end, picking the left or the right set of properties by
''' globalVars.hotspotSelected. The grid holds four rows in a fixed order (form, leg length, leg
''' depth, side distance). Moving to a row or changing a value redraws a schematic preview for that
''' row. Saving copies the grid values into cabParameterList(cabParameterActive).
''' </summary>
Public Class SettingsEndOfCabinet

    ''' <summary>
    ''' Four entries, always added in this order. fillParameter and drawCabinet find a grid row by
    ''' comparing its first-column text with nameSetting at indexes 0 to 3, so changing the order or
    ''' the count breaks both.
    ''' </summary>
    Public listSettings As List(Of dataSettings) = New List(Of dataSettings)

    ''' <summary>
    ''' One slot per entry in listSettings. fillList fills it with the raw value strings, and
    ''' drawCabinet overwrites the slot of the current row with its Val result, so the array can
    ''' hold strings and Doubles together.
    ''' </summary>
    Private valListOfSettings As Object()
    ''' <summary>
    ''' Set by fillList to the number of entries (4) and to 1.
    ''' </summary>
    Private maxRows, minCabinetRow As Integer

    ''' <summary>
    ''' Reads the display settings before the viewport gets a window. For Antialiasing and
    ''' HWAcceleration, only "0" turns the feature off; any other text, including an empty or
    ''' missing entry, turns it on. For DirectX, only "1" selects Direct3D; anything else falls back
    ''' to OpenGL.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If INI.Lesen("Display", "Antialiasing", iniTelteDex) = "0" Then
            ViewportLayout1.AskForAntiAliasing = False
        Else
            ViewportLayout1.AskForAntiAliasing = True
        End If
        If INI.Lesen("Display", "HWAcceleration", iniTelteDex) = "0" Then
            ViewportLayout1.AskForHardwareAcceleration = False
        Else
            ViewportLayout1.AskForHardwareAcceleration = True
        End If

        If INI.Lesen("Display", "DirectX", iniTelteDex) = "1" Then
            ViewportLayout1.Renderer = devDept.Eyeshot.rendererType.Direct3D
        Else
            ViewportLayout1.Renderer = devDept.Eyeshot.rendererType.OpenGL
        End If
        'Programm freischalten
        ViewportLayout1.Unlock("YOUR-EYESHOT-LICENSE-KEY")

    End Sub

    ''' <summary>
    ''' Runs before the Load event, because MyBase.OnLoad at the end raises it. So Settings_Load and
    ''' fillList only run after the viewport, material and column setup below is complete.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        Dim pathTexture As String = texturePathName

        ' Forces the viewport control and its graphics to exist now, before materials and render
        ' settings are applied to it in this method.
        ViewportLayout1.CreateControl()
        ViewportLayout1.CreateGraphics()

        ' Bitmap.FromFile throws if the texture file is missing or unreadable, and that failure
        ' stops the form from loading.
        Dim matHolz As Material = New Material("MatHolz", System.Drawing.Color.FromArgb(100, 100, 100), System.Drawing.Color.White, 1, CType(Bitmap.FromFile(TelteDex2017.texturPathAhorn1, True), Bitmap))

        matHolz.Density = 0.0008

        ViewportLayout1.Materials.Add(matHolz)

        ViewportLayout1.Shaded.ShowEdges = False
        ViewportLayout1.Shaded.ShadowMode = devDept.Graphics.shadowType.ShadowMap
        ViewportLayout1.Rendered.PlanarReflections = False
        ViewportLayout1.Rendered.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.None


        ' If a model contains materials with transparency, the shader's algorithm will sort the faces to deal with it but in order for this to work shaders need to be active.
        ViewportLayout1.UseShaders = True

        ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        ViewportLayout1.ActiveViewport.Grid.Visible = False

        ' The preview starts empty; drawCabinet rebuilds all entities each time it runs.
        ViewportLayout1.Entities.Clear()

        ' settings language form
        Me.Text = useLanguage.SettingsCabinetTitleLanguage
        ButtonX2.Text = useLanguage.SettingVerticalAbbrechenLanguage
        ButtonX1.Text = useLanguage.SettingVerticalSichernLanguage
        ' table headers
        If startPelraToCustomer Then
            ' Replaces the designer columns with two new columns. Rows are later added and read by
            ' column index 0 and 1, so only the header texts change.
            DataGridView1.Columns.Clear()
            DataGridView1.Columns.Add("", "Beschreibung")
            DataGridView1.Columns.Add("", "Wert")
        End If
        ' Raising the base event here triggers Settings_Load, which fills the grid.
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Builds the four settings from the active cabinet and loads them into the grid. It must
    ''' finish before any drawCabinet call can find rows.
    ''' </summary>
    Private Sub fillList()

        ' The title shows the 1-based cabinet number; for example, active index 2 with name "K1"
        ' shows "... (3 - K1)".
        Me.Text = useLanguage.SettingsCabinetTitleLanguage + " (" + CStr(cabParameterActive + 1) + " - " + cabParameterList(cabParameterActive).cabName + ")"

        listSettings.Clear()

        ' "cubeMLV" selects the left-end properties; any other hotspot selects the right-end ones.
        ' fillParameter and the save path make the same test.
        If globalVars.hotspotSelected = "cubeMLV" Then

            ' The form row's help text joins four help constants with line breaks. The other rows
            ' reuse their name constant as help text.
            listSettings.Add(New dataSettings(SettingsEndOfCabinetText_FormConst, My.Resources.flag_germany, SettingsEndOfCabinetText_FormHilfe0Const + vbNewLine +
                                              SettingsEndOfCabinetText_FormHilfe2Const + vbNewLine +
                                              SettingsEndOfCabinetText_FormHilfe3Const + vbNewLine +
                                              SettingsEndOfCabinetText_FormHilfe4Const, CStr(cabParameterList(cabParameterActive).cabEndLeftprop)))
            listSettings.Add(New dataSettings(SettingsEndOfCabinetText_LaengeSchenkelConst, My.Resources.flag_germany, SettingsEndOfCabinetText_LaengeSchenkelConst, CStr(cabParameterList(cabParameterActive).cabEndLeftLengthprop)))
            listSettings.Add(New dataSettings(SettingsEndOfCabinetText_TiefeSchenkelConst, My.Resources.flag_germany, SettingsEndOfCabinetText_TiefeSchenkelConst, CStr(cabParameterList(cabParameterActive).cabEndLeftDepthprop)))
            ' Side distance reads cabCornerDistanceBack in both branches, so left and right ends
            ' share one value.
            listSettings.Add(New dataSettings(SettingsEndOfCabinetText_DistSeiteConst, My.Resources.flag_germany, SettingsEndOfCabinetText_DistSeiteConst, CStr(cabParameterList(cabParameterActive).cabCornerDistanceBack)))
        Else

            listSettings.Add(New dataSettings(SettingsEndOfCabinetText_FormConst, My.Resources.flag_germany, SettingsEndOfCabinetText_FormHilfe0Const + vbNewLine +
                                              SettingsEndOfCabinetText_FormHilfe2Const + vbNewLine +
                                              SettingsEndOfCabinetText_FormHilfe3Const + vbNewLine +
                                              SettingsEndOfCabinetText_FormHilfe4Const, CStr(cabParameterList(cabParameterActive).cabEndRightprop)))
            listSettings.Add(New dataSettings(SettingsEndOfCabinetText_LaengeSchenkelConst, My.Resources.flag_germany, SettingsEndOfCabinetText_LaengeSchenkelConst, CStr(cabParameterList(cabParameterActive).cabEndRightLengthprop)))
            listSettings.Add(New dataSettings(SettingsEndOfCabinetText_TiefeSchenkelConst, My.Resources.flag_germany, SettingsEndOfCabinetText_TiefeSchenkelConst, CStr(cabParameterList(cabParameterActive).cabEndRightDepthprop)))
            listSettings.Add(New dataSettings(SettingsEndOfCabinetText_DistSeiteConst, My.Resources.flag_germany, SettingsEndOfCabinetText_DistSeiteConst, CStr(cabParameterList(cabParameterActive).cabCornerDistanceBack)))
        End If

        maxRows = listSettings.Count
        minCabinetRow = 1

        Dim u As Integer = 0
        ' Sized before any grid row is added, so drawCabinet, which indexes this array and
        ' listSettings, finds both ready once rows exist.
        ReDim valListOfSettings(listSettings.Count - 1)

        If listSettings.Count > 0 Then
            DataGridView1.Rows.Clear()
            For Each Item As dataSettings In listSettings
                ' Boolean values are stored as "True"/"False" strings and shown as "1"/"0", so the
                ' grid only ever holds numeric text.
                If Item.valSetting = "True" Then
                    DataGridView1.Rows.Add({Item.nameSetting, "1"})
                Else
                    If Item.valSetting = "False" Then
                        DataGridView1.Rows.Add({Item.nameSetting, "0"})
                    Else
                        DataGridView1.Rows.Add({Item.nameSetting, Item.valSetting})
                    End If
                End If
                ' After the loop the help box shows the last entry's text (side distance) until
                ' drawCabinet replaces it with the text for the current row.
                RichTextBox1.Text = Item.textSetting
                valListOfSettings(u) = Item.valSetting
                u += 1
            Next
        End If

    End Sub

    ''' <summary>
    ''' Writes the grid back into the active cabinet. Each row is matched by its first-column text,
    ''' and each value is parsed with Val, which reads leading digits and stops at the first other
    ''' character. For example, "350mm" gives 350, and "abc" or an empty cell gives 0.
    ''' </summary>
    Private Sub fillParameter()
        ' play value to variables
        For w As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.ClearSelection()
            ' Highlights each row in turn as it is written; the current cell is not moved.
            DataGridView1.Rows(w).Selected = True
            ' Select Case takes the first matching name, so two entries with equal names would
            ' both be written by the first case.
            Select Case DataGridView1(0, w).Value
                Case listSettings(0).nameSetting
                    If globalVars.hotspotSelected = "cubeMLV" Then

                        ' A form of 0, which includes text Val cannot parse, is stored as 1.
                        If Val(DataGridView1(1, w).Value) = 0 Then
                            cabParameterList(cabParameterActive).cabEndLeftprop = 1
                            ' Called after the form value is stored, in both branches.
                            cabParameterList_firstAreaIDLeft(0)
                        Else
                            ' CInt rounds to the nearest integer and picks the even one on a tie:
                            ' "2.6" gives 3 and "2.5" gives 2. Negative values are stored
                            ' unchanged.
                            cabParameterList(cabParameterActive).cabEndLeftprop = CInt(Val(DataGridView1(1, w).Value))
                            cabParameterList_firstAreaIDLeft(0)
                        End If

                    Else
                        ' Same rule as the left branch, written to the right-end properties.
                        If Val(DataGridView1(1, w).Value) = 0 Then
                            cabParameterList(cabParameterActive).cabEndRightprop = 1
                            cabParameterList_firstAreaIDRight(0)
                        Else
                            cabParameterList(cabParameterActive).cabEndRightprop = CInt(Val(DataGridView1(1, w).Value))
                            cabParameterList_firstAreaIDRight(0)
                        End If
                    End If


                Case listSettings(1).nameSetting
                    If globalVars.hotspotSelected = "cubeMLV" Then
                        ' Stored as the Double from Val, without rounding.
                        cabParameterList(cabParameterActive).cabEndLeftLengthprop = Val(DataGridView1(1, w).Value)
                    Else
                        cabParameterList(cabParameterActive).cabEndRightLengthprop = Val(DataGridView1(1, w).Value)
                    End If

                Case listSettings(2).nameSetting
                    If globalVars.hotspotSelected = "cubeMLV" Then
                        cabParameterList(cabParameterActive).cabEndLeftDepthprop = Val(DataGridView1(1, w).Value)
                    Else
                        cabParameterList(cabParameterActive).cabEndRightDepthprop = Val(DataGridView1(1, w).Value)
                    End If

                Case listSettings(3).nameSetting
                    If globalVars.hotspotSelected = "cubeMLV" Then
                        ' Both branches write the shared cabCornerDistanceBack.
                        cabParameterList(cabParameterActive).cabCornerDistanceBack = Val(DataGridView1(1, w).Value)
                    Else
                        cabParameterList(cabParameterActive).cabCornerDistanceBack = Val(DataGridView1(1, w).Value)
                    End If

            End Select
        Next

    End Sub

    ''' <summary>
    ''' The edit is committed before this event fires, so drawCabinet reads the new value. For
    ''' example, changing the form to 2 switches the preview to the bevelled outline.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged

        ' set up box settings
        drawCabinet()

    End Sub

    ''' <summary>
    ''' Moving to another row switches the preview and help text to that row's setting.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        If DataGridView1(0, e.RowIndex).Value Is Nothing Then Exit Sub ' Mono enters a row before its values are set (handle creation, Rows.Add): Settings_Load enters it once filled
        ' show details of diffrent boxes
        drawCabinet()
    End Sub

    ''' <summary>
    ''' Runs from MyBase.OnLoad, after the viewport and columns are set up.
    ''' </summary>
    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' set up settins on load
        fillList()
        ' Row adding, deleting and column reordering are turned off after the rows exist. This
        ' keeps the grid at exactly the four rows that fillParameter and drawCabinet match by
        ' name.
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToOrderColumns = False
        If DataGridView1.CurrentCell IsNot Nothing Then DataGridView1_CellEnter(DataGridView1, New DataGridViewCellEventArgs(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex))
    End Sub

    ''' <summary>
    ''' Closes without writing anything back, so cabParameterList keeps its old values.
    ''' </summary>
    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The values are written before the form closes. The main model redraw then runs with the
    ''' updated parameters.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        fillParameter()
        Me.Close()
        TelteDex2017.drawCabinetLocal(0)
    End Sub

    ''' <summary>
    ''' Redraws the preview for the current row. It matches the row by name to update the picture
    ''' and the numeric value slot, then clears the scene. It always adds the right side wall, then
    ''' hands off to the helper for that row, which adds the left end and any arrows and sets the
    ''' top view. Finally it fits and refreshes the view.
    ''' </summary>
    Public Sub drawCabinet()

        ' CellEnter can fire while the grid is still empty or being filled; without a current cell
        ' there is nothing to show.
        If DataGridView1.CurrentCell Is Nothing Then Return

        Dim box As devDept.Eyeshot.Entities.Mesh

        Dim n As Integer = DataGridView1.CurrentCell.RowIndex

        For i As Integer = 0 To listSettings.Count - 1
            If listSettings(i).nameSetting = DataGridView1(0, n).Value Then
                ' Only the current row's slot is refreshed with the parsed number; the other slots
                ' keep their earlier content.
                valListOfSettings(i) = Val(DataGridView1(1, n).Value)
                PictureBox1.Image = listSettings(i).pictureSetting
            End If
        Next
        ' Entities and labels from the previous preview are removed, so each call draws from
        ' scratch.
        Me.ViewportLayout1.Entities.Clear()
        Me.ViewportLayout1.ActiveViewport.Labels.Clear()

        ' A board 19 wide, 500 deep and 1000 high, moved to x 981..1000 and y 0..500. The top and
        ' bottom outlines in the helpers end at x = 981, so they meet its inner face.
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000)
        box.Translate(981, 0, 0)
        box.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ' draw left cabEnd
        Select Case DataGridView1(0, DataGridView1.CurrentCell.RowIndex).Value

            Case listSettings(0).nameSetting

                drawCabEndLeft()
                RichTextBox1.Text = listSettings(0).textSetting
            Case listSettings(1).nameSetting

                drawCabEndLeftLength()
                RichTextBox1.Text = listSettings(1).textSetting
            Case listSettings(2).nameSetting

                drawCabEndLeftDepth()
                RichTextBox1.Text = listSettings(2).textSetting
            Case listSettings(3).nameSetting

                drawCabEndDistSide()
                RichTextBox1.Text = listSettings(3).textSetting
        End Select
        ' The first fit runs before regeneration; the second one, after Regen and Refresh, fits
        ' the regenerated entities.
        ViewportLayout1.ZoomFit()

        'Refresh view
        Me.ViewportLayout1.Entities.Regen()
        Me.ViewportLayout1.Invalidate()
        Me.ViewportLayout1.Refresh()
        Me.ViewportLayout1.ZoomFit()
    End Sub

    ''' <summary>
    ''' Draws the left end in the form selected by the current row's value: 0 is a plain end, 1 a
    ''' stepped outline, 2 a bevelled outline. Any other value adds nothing, leaving only the right
    ''' side wall.
    ''' </summary>
    Private Sub drawCabEndLeft()

        Dim curvesList As List(Of ICurve) = New List(Of ICurve)
        Dim box As devDept.Eyeshot.Entities.Mesh
        Dim compCur As CompositeCurve

        ' The Double from Val is rounded into an Integer. For example, "1.4" gives 1, so form 1 is
        ' drawn, and "abc" gives 0, the plain end.
        Dim endedge As Integer = Val(DataGridView1(1, DataGridView1.CurrentCell.RowIndex).Value)
        If endedge = 0 Then

            ' The plain end is a side wall at x 0..19 and y 0..500. This mirrors the right wall
            ' drawn in drawCabinet.
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 1000)
            box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            ' The width 962 = 981 − 19 fills exactly the gap between the two side walls. This top
            ' lies at z 981..1000; the next box is the bottom at z 0..19.
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(962, 500, 19)
            box.Translate(19, 0, 981)
            box.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            box = devDept.Eyeshot.Entities.Mesh.CreateBox(962, 500, 19)
            box.Translate(19, 0, 0)
            box.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        ElseIf endedge = 1 Then

            ' Moved to x 10..29 and y −500..500, so this wall spans the full 1000 depth, including
            ' the leg.
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 1000, 1000)
            box.Translate(10, -500, 0)
            box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            ' The leg board covers x 0..500 and y −519..−500, just outside the outline edge at y =
            ' −500.
            box = devDept.Eyeshot.Entities.Mesh.CreateBox(500, 19, 1000)
            box.Translate(New Vector3D(0, -519, 0))
            box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            curvesList.Clear()
            ' A closed six-edge outline at z = 981. It runs from (29,−500) to (500,−500), steps in
            ' at (500,0) to reach x = 981, crosses to (981,500) and returns along x = 29. The last
            ' line ends where the first begins, as the Region needs a closed loop.
            curvesList.Add(New Line(29, -500, 981, 500, -500, 981))
            curvesList.Add(New Line(500, -500, 981, 500, 0, 981))
            curvesList.Add(New Line(500, 0, 981, 981, 0, 981))
            curvesList.Add(New Line(981, 0, 981, 981, 500, 981))
            curvesList.Add(New Line(981, 500, 981, 29, 500, 981))
            curvesList.Add(New Line(29, 500, 981, 29, -500, 981))

            compCur = New CompositeCurve(curvesList)

            ' Extruded 19 upward, so the top lies at z 981..1000 like the plain top board; 0.1 is
            ' the tessellation tolerance. It is converted to a Solid before being added.
            box = New Region(compCur).ExtrudeAsMesh(New Vector3D(0, 0, 19), 0.1, devDept.Eyeshot.Entities.Mesh.natureType.Plain)

            Dim solArch As Solid
            solArch = box.ConvertToSolid()
            Me.ViewportLayout1.Entities.Add(solArch, 0, Color.Aqua)

            curvesList.Clear()
            ' The same outline at z = 0 gives the bottom board at z 0..19.
            curvesList.Add(New Line(29, -500, 0, 500, -500, 0))
            curvesList.Add(New Line(500, -500, 0, 500, 0, 0))
            curvesList.Add(New Line(500, 0, 0, 981, 0, 0))
            curvesList.Add(New Line(981, 0, 0, 981, 500, 0))
            curvesList.Add(New Line(981, 500, 0, 29, 500, 0))
            curvesList.Add(New Line(29, 500, 0, 29, -500, 0))

            compCur = New CompositeCurve(curvesList)

            box = New Region(compCur).ExtrudeAsMesh(New Vector3D(0, 0, 19), 0.1, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
            solArch = box.ConvertToSolid()
            Me.ViewportLayout1.Entities.Add(solArch, 0, Color.Aqua)

        ElseIf endedge = 2 Then

            box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 1000, 1000)
            box.Translate(10, -500, 0)
            box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            box = devDept.Eyeshot.Entities.Mesh.CreateBox(500, 19, 1000)
            box.Translate(New Vector3D(0, -519, 0))
            box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

            curvesList.Clear()
            curvesList.Add(New Line(29, -500, 981, 500, -500, 981))
            ' A single diagonal from (500,−500) to (981,0) replaces the two step edges, giving a
            ' closed five-edge outline.
            curvesList.Add(New Line(500, -500, 981, 981, 0, 981))
            curvesList.Add(New Line(981, 0, 981, 981, 500, 981))
            curvesList.Add(New Line(981, 500, 981, 29, 500, 981))
            curvesList.Add(New Line(29, 500, 981, 29, -500, 981))

            compCur = New CompositeCurve(curvesList)

            box = New Region(compCur).ExtrudeAsMesh(New Vector3D(0, 0, 19), 0.1, devDept.Eyeshot.Entities.Mesh.natureType.Plain)

            Dim solArch As Solid = box.ConvertToSolid()
            Me.ViewportLayout1.Entities.Add(solArch, 0, Color.Aqua)


            curvesList.Clear()
            curvesList.Add(New Line(29, -500, 0, 500, -500, 0))
            curvesList.Add(New Line(500, -500, 0, 981, 0, 0))
            curvesList.Add(New Line(981, 0, 0, 981, 500, 0))
            curvesList.Add(New Line(981, 500, 0, 29, 500, 0))
            curvesList.Add(New Line(29, 500, 0, 29, -500, 0))

            compCur = New CompositeCurve(curvesList)

            box = New Region(compCur).ExtrudeAsMesh(New Vector3D(0, 0, 19), 0.1, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
            solArch = box.ConvertToSolid()
            Me.ViewportLayout1.Entities.Add(solArch, 0, Color.Aqua)

        End If

        ' Every helper ends in top view, so the outline shape of the end is visible.
        ViewportLayout1.SetView(viewType.Top)


    End Sub

    ''' <summary>
    ''' Always draws the stepped form 1 geometry, whatever the form row holds, and adds two arrows
    ''' for the leg length.
    ''' </summary>
    Private Sub drawCabEndLeftLength()
        Dim curvesList As List(Of ICurve) = New List(Of ICurve)
        Dim box As devDept.Eyeshot.Entities.Mesh
        Dim compCur As CompositeCurve
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 1000, 1000)
        box.Translate(10, -500, 0)
        box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = devDept.Eyeshot.Entities.Mesh.CreateBox(500, 19, 1000)
        box.Translate(New Vector3D(0, -519, 0))
        box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        curvesList.Clear()
        curvesList.Add(New Line(29, -500, 981, 500, -500, 981))
        curvesList.Add(New Line(500, -500, 981, 500, 0, 981))
        curvesList.Add(New Line(500, 0, 981, 981, 0, 981))
        curvesList.Add(New Line(981, 0, 981, 981, 500, 981))
        curvesList.Add(New Line(981, 500, 981, 29, 500, 981))
        curvesList.Add(New Line(29, 500, 981, 29, -500, 981))

        compCur = New CompositeCurve(curvesList)

        box = New Region(compCur).ExtrudeAsMesh(New Vector3D(0, 0, 19), 0.1, devDept.Eyeshot.Entities.Mesh.natureType.Plain)

        Dim solArch As Solid
        solArch = box.ConvertToSolid()
        Me.ViewportLayout1.Entities.Add(solArch, 0, Color.Aqua)

        curvesList.Clear()
        curvesList.Add(New Line(29, -500, 0, 500, -500, 0))
        curvesList.Add(New Line(500, -500, 0, 500, 0, 0))
        curvesList.Add(New Line(500, 0, 0, 981, 0, 0))
        curvesList.Add(New Line(981, 0, 0, 981, 500, 0))
        curvesList.Add(New Line(981, 500, 0, 29, 500, 0))
        curvesList.Add(New Line(29, 500, 0, 29, -500, 0))

        compCur = New CompositeCurve(curvesList)

        box = New Region(compCur).ExtrudeAsMesh(New Vector3D(0, 0, 19), 0.1, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        solArch = box.ConvertToSolid()
        Me.ViewportLayout1.Entities.Add(solArch, 0, Color.Aqua)

        ' Both arrows sit at z = 1050, above the top board (which ends at 1000). They start 50
        ' either side of y = 0 and point outward along Y, spanning the side wall's depth.
        box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(0, 50, 1050), New Vector3D(0, 1, 0), 20, 70 + 350, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sheared)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(0, -50, 1050), New Vector3D(0, -1, 0), 20, 70 + 350, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sheared)
        ViewportLayout1.Entities.Add(box, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Top)

    End Sub

    ''' <summary>
    ''' The same stepped form 1 geometry, with arrows marking the leg board's depth.
    ''' </summary>
    Private Sub drawCabEndLeftDepth()
        Dim curvesList As List(Of ICurve) = New List(Of ICurve)
        Dim box As devDept.Eyeshot.Entities.Mesh
        Dim compCur As CompositeCurve
        box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 1000, 1000)
        box.Translate(10, -500, 0)
        box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = devDept.Eyeshot.Entities.Mesh.CreateBox(500, 19, 1000)
        box.Translate(New Vector3D(0, -519, 0))
        box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        curvesList.Clear()
        curvesList.Add(New Line(29, -500, 981, 500, -500, 981))
        curvesList.Add(New Line(500, -500, 981, 500, 0, 981))
        curvesList.Add(New Line(500, 0, 981, 981, 0, 981))
        curvesList.Add(New Line(981, 0, 981, 981, 500, 981))
        curvesList.Add(New Line(981, 500, 981, 29, 500, 981))
        curvesList.Add(New Line(29, 500, 981, 29, -500, 981))

        compCur = New CompositeCurve(curvesList)

        box = New Region(compCur).ExtrudeAsMesh(New Vector3D(0, 0, 19), 0.1, devDept.Eyeshot.Entities.Mesh.natureType.Plain)


        Dim solArch As Solid
        solArch = box.ConvertToSolid()
        Me.ViewportLayout1.Entities.Add(solArch, 0, Color.Aqua)

        curvesList.Clear()
        curvesList.Add(New Line(29, -500, 0, 500, -500, 0))
        curvesList.Add(New Line(500, -500, 0, 500, 0, 0))
        curvesList.Add(New Line(500, 0, 0, 981, 0, 0))
        curvesList.Add(New Line(981, 0, 0, 981, 500, 0))
        curvesList.Add(New Line(981, 500, 0, 29, 500, 0))
        curvesList.Add(New Line(29, 500, 0, 29, -500, 0))

        compCur = New CompositeCurve(curvesList)

        box = New Region(compCur).ExtrudeAsMesh(New Vector3D(0, 0, 19), 0.1, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        solArch = box.ConvertToSolid()
        Me.ViewportLayout1.Entities.Add(solArch, 0, Color.Aqua)

        ' Starting at x 225 and 275 and pointing apart, these arrows are centred on x = 250, the
        ' middle of the 0..500 leg board, at its edge y = −500.
        box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(225, -500, 1050), New Vector3D(-1, 0, 0), 20, 100 + 80, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sheared)
        Me.ViewportLayout1.Entities.Add(box, 0, Color.Red)

        box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(275, -500, 1050), New Vector3D(1, 0, 0), 20, 100 + 80, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sheared)
        Me.ViewportLayout1.Entities.Add(box, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Top)
    End Sub
    ''' <summary>
    ''' The stepped geometry with the left side wall pulled in from the end, plus one arrow pointing
    ''' at that gap.
    ''' </summary>
    Private Sub drawCabEndDistSide()
        Dim curvesList As List(Of ICurve) = New List(Of ICurve)
        Dim box As devDept.Eyeshot.Entities.Mesh
        Dim compCur As CompositeCurve
        ' The preview uses this fixed offset rather than the row's value, so the drawing looks the
        ' same for any distance entered.
        Dim cabDistBack As Integer = 50

        box = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 1000, 1000)
        ' 50 − 19 = 31, so the wall occupies x 31..50.
        box.Translate(cabDistBack - 19, -500, 0)
        box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        box = devDept.Eyeshot.Entities.Mesh.CreateBox(500, 19, 1000)
        box.Translate(New Vector3D(0, -519, 0))
        box.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        Me.ViewportLayout1.Entities.Add(box, 0, Color.Aqua)

        curvesList.Clear()
        ' The top and bottom outlines start at x = cabDistBack (50), meeting the wall's inner face
        ' instead of x = 29.
        curvesList.Add(New Line(cabDistBack, -500, 981, 500, -500, 981))
        curvesList.Add(New Line(500, -500, 981, 500, 0, 981))
        curvesList.Add(New Line(500, 0, 981, 981, 0, 981))
        curvesList.Add(New Line(981, 0, 981, 981, 500, 981))
        curvesList.Add(New Line(981, 500, 981, cabDistBack, 500, 981))
        curvesList.Add(New Line(cabDistBack, 500, 981, cabDistBack, -500, 981))

        compCur = New CompositeCurve(curvesList)

        box = New Region(compCur).ExtrudeAsMesh(New Vector3D(0, 0, 19), 0.1, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        Dim solArch As Solid
        solArch = box.ConvertToSolid()
        Me.ViewportLayout1.Entities.Add(solArch, 0, Color.Aqua)

        curvesList.Clear()
        curvesList.Add(New Line(cabDistBack, -500, 0, 500, -500, 0))
        curvesList.Add(New Line(500, -500, 0, 500, 0, 0))
        curvesList.Add(New Line(500, 0, 0, 981, 0, 0))
        curvesList.Add(New Line(981, 0, 0, 981, 500, 0))
        curvesList.Add(New Line(981, 500, 0, cabDistBack, 500, 0))
        curvesList.Add(New Line(cabDistBack, 500, 0, cabDistBack, -500, 0))

        compCur = New CompositeCurve(curvesList)

        box = New Region(compCur).ExtrudeAsMesh(New Vector3D(0, 0, 19), 0.1, devDept.Eyeshot.Entities.Mesh.natureType.Plain)
        solArch = box.ConvertToSolid()
        Me.ViewportLayout1.Entities.Add(solArch, 0, Color.Aqua)

        ' Starts at x = −100, outside the cabinet, and points in +X toward the side wall at y =
        ' −500.
        box = devDept.Eyeshot.Entities.Mesh.CreateArrow(New Point3D(-100, -500, 1050), New Vector3D(1, 0, 0), 20, 80 + 20, 30, 50, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sheared)
        Me.ViewportLayout1.Entities.Add(box, 0, Color.Red)

        ViewportLayout1.SetView(viewType.Top)
    End Sub
End Class
