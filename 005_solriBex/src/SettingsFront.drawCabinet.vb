Imports System.Drawing.Drawing2D
Imports Newtonsoft.Json
Imports System.Data.OleDb 'Microsoft.Jet.Oledb.4.0 benötigt
Imports ccAddonFunctions
Imports Newtonsoft.Json.Linq
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports devDept.Eyeshot.Entities

Partial Public Class SettingsFront
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the editor for the entered row: a pick list for entries 46 to 49 of listSettings, and
    ''' the help text for every other row, then always redraws the preview.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEnter

        ' Grids with fewer than 46 rows skip both the pick lists and the preview redraw, unless
        ' startPelraToCustomer is set.
        If DataGridView1.Rows.Count < 46 And Not globalVars.startPelraToCustomer Then
            Exit Sub
        End If
        Dim brc As Integer
        ' brc is how many rows the grid is short of the expected count, and 46 - brc gives the row
        ' read for the drawer list check. Example: 49 rows gives brc = 48 - 48 = 0, so row 46 is
        ' read.
        brc = 48 - (DataGridView1.Rows.Count - 1)

        ' table orientation changed to left upper corner position x=0y=0z=0
        If cabMath.checkVersionOK(202619) Then
            ' With this version check the expected count grows, so 49 rows gives brc = 50 - 48 = 2
            ' and row 44 is read; the startPelraTo case grows it by one more.
            brc = 50 - (DataGridView1.Rows.Count - 1)

            If globalVars.startPelraTo Then
                brc = 51 - (DataGridView1.Rows.Count - 1)
            End If
        End If

        Dim parts() As String
        ' hotspotSelected is split on "_"; the second part picks the area in the active cabinet
        ' and the third part picks the front in that area.
        parts = Split(globalVars.hotspotSelected, "_")
        If parts.Length >= 3 Then
            Dim cabAreaActive = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CInt(parts(1)))
            Dim frontActive As cabAreaParameter.front
            ' Only the drawer name of this front is used, in the wizard branch below.
            frontActive = globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(CInt(parts(1))).cabAreaParameters.fronts(CInt(parts(2)))

            ' Rows are matched by the name in column 0 rather than by row index, so the four
            ' pick-list entries work wherever fillList placed them.
            If DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value = listSettings(46).nameSetting Then 'exposedValue"
                ' The list box takes the exact bounds of the help box so that it replaces it in
                ' place; the other pick-list branches repeat this.
                ListBox1.Left = RichTextBox1.Left
                ListBox1.Width = RichTextBox1.Width
                ListBox1.Top = RichTextBox1.Top
                ListBox1.Height = RichTextBox1.Height
                RichTextBox1.Visible = False
                If globalVars.startPelraTo Then
                    ' Any text after the first "$" in the drawer name is handed to the wizard,
                    ' both whole and split on ";".
                    Dim parts2() As String = split(frontActive.drawerName,"$")
                    If parts2.Length > 1 Then
                        wizzardAuszug.useCheckStr = parts2(1)
                        wizzardAuszug.useCheckStrArray = split(parts2(1),";")
                    Else
                        ' Without a "$" both wizard fields are reset so that values left from an
                        ' earlier front are not passed on.
                        wizzardAuszug.useCheckStr = ""
                        wizzardAuszug.useCheckStrArray = Nothing
                    End If
                    ' The check strings are set before initGrid, and useCase is set after it but
                    ' before the dialog opens.
                    wizzardAuszug.initGrid()
                    wizzardAuszug.useCase = 1
                    ' This form is hidden while the wizard runs modally and is shown again once
                    ' the wizard returns.
                    Me.Hide()
                    wizzardAuszug.ShowDialog()
                    Me.Show()
                    ListBox1.Items.Clear()
                    ListBox1.Items.Add("...")
                    ListBox1.Visible = True
                    ' The value cell gets whatever PelraToAuszugStr holds after the wizard closes,
                    ' and the list box shows only a "..." placeholder.
                    DataGridView1.Item(1, DataGridView1.CurrentCell.RowIndex).Value = PelraToAuszugStr
                Else
                    ListBox1.Items.Clear()
                    ' Outside the startPelraTo mode the choices are copied from
                    ' TelteDex2017.ComboBoxItem3 every time the row is entered, after the list is
                    ' cleared.
                    For Each iteritem In TelteDex2017.ComboBoxItem3.Items
                        ListBox1.Items.Add(iteritem)
                    Next
                    ListBox1.Visible = True
                End If
            ElseIf DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value = listSettings(47).nameSetting And cabMath.checkVersionOK(202047) Then 'Auszug List
                ListBox1.Left = RichTextBox1.Left
                ListBox1.Width = RichTextBox1.Width
                ListBox1.Top = RichTextBox1.Top
                ListBox1.Height = RichTextBox1.Height
                RichTextBox1.Visible = False
                ListBox1.Items.Clear()
                ' The drawer list stays empty when the value in row 46 - brc is empty.
                If DataGridView1.Item(1, 46 - brc).Value <> "" Then
                    ' A drawer is listed when its drawerType equals the textSetting of
                    ' listSettings entry 4 or entry 5.
                    Dim listDrawers = (From m In globalVars.cabCNCDrawersList Where (m.drawerType = listSettings(4).textSetting) Or (m.drawerType = listSettings(5).textSetting)).ToList
                    If listDrawers.Count > 0 Then
                        For Each drawerVal In listDrawers
                            ListBox1.Items.Add(drawerVal.drawerName)
                        Next
                    End If
                End If
                ListBox1.Visible = True
            ElseIf DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value = listSettings(48).nameSetting Then 'exposedValue
                ListBox1.Left = RichTextBox1.Left
                ListBox1.Width = RichTextBox1.Width
                ListBox1.Top = RichTextBox1.Top
                ListBox1.Height = RichTextBox1.Height
                RichTextBox1.Visible = False
                ListBox1.Items.Clear()
                For Each iteritem In TelteDex2017.ComboBoxItem4.Items
                    ListBox1.Items.Add(iteritem)
                Next
                ListBox1.Visible = True
            ElseIf DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value = listSettings(49).nameSetting Then 'exposedValue
                ListBox1.Left = RichTextBox1.Left
                ListBox1.Width = RichTextBox1.Width
                ListBox1.Top = RichTextBox1.Top
                ListBox1.Height = RichTextBox1.Height
                RichTextBox1.Visible = False
                ListBox1.Items.Clear()
                ' Offers the distName of each entry in PelraTo.dataDistanzleistenList.
                For Each iteritem In PelraTo.dataDistanzleistenList
                    ListBox1.Items.Add(iteritem.distName)
                Next
                ListBox1.Visible = True
            Else
                ' Any other row brings back the help text and hides the pick list.
                RichTextBox1.Visible = True
                ListBox1.Visible = False
            End If

            ' The redraw runs after the list is set up, and in the wizard branch after the wizard
            ' has returned.
            drawCabinet()
        End If
    End Sub
    ''' <summary>
    ''' fillList runs first, and the grid is locked afterwards so that the fixed row positions used
    ''' by the other methods stay valid.
    ''' </summary>
    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        fillList()

        ' Without this, the grid's extra new-row line would add one to Rows.Count and change the
        ' brc offsets and the row count checks.
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToOrderColumns = False
    End Sub

    ''' <summary>
    ''' Closes without calling fillParameter, so edits made in the grid are not written back.
    ''' </summary>
    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' fillParameter is called before Close so that the edited values are saved.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        fillParameter()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the whole preview for the current row. It stores the row's value, clears the
    ''' viewport, draws the carcass, adds the overlay for the matched setting and then shows its
    ''' help text.
    ''' </summary>
    Public Sub drawCabinet()
        If Not DataGridView1.CurrentCell Is Nothing Then
            Dim row As Integer
            Dim mesh As Mesh

            row = DataGridView1.CurrentCell.RowIndex
            ' Every listSettings entry with the row's name gets the value, so a duplicate name
            ' fills each matching slot.
            For x = 0 To listSettings.Count - 1
                If listSettings(x).nameSetting = DataGridView1.Item(0, row).Value Then
                    ' Val reads only the leading number, so "19 mm" is stored as 19, and empty or
                    ' non-numeric text is stored as 0.
                    valListOfSettings(x) = Val(DataGridView1.Item(1, row).Value)
                End If
            Next
            ' Entities and labels are cleared so that overlays from the previously selected row do
            ' not build up.
            ViewportLayout1.Entities.Clear()
            ViewportLayout1.ActiveViewport.Labels.Clear()

            'draw cabinet
            'left
            mesh = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
            ' The carcass is 1500 wide, 500 deep and 1000 high. The left side runs from x 0 to 19
            ' and the right side is moved to 1481, so it ends at 1481 + 19 = 1500.
            mesh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)
            'right 
            mesh = Mesh.CreateBox(19, 500, 1000, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
            mesh.Translate(1462 + 19, 0, 0)
            mesh.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)
            'middle
            mesh = Mesh.CreateBox(19, 500, 962, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
            ' The middle panel starts at x 1481 / 2 = 740.5 and stands on the bottom board (z 19),
            ' 962 high, so it ends at 981 under the top board.
            mesh.Translate(1481 / 2, 0, 19)
            mesh.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)
            'top
            mesh = Mesh.CreateBox(1481 - 19, 500, 19, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
            ' The top board fills x 19 to 1481 between the sides and sits at z 962 + 19 = 981, so
            ' its upper face is at 1000.
            mesh.Translate(19, 0, 962 + 19)
            mesh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)
            'bottom
            mesh = Mesh.CreateBox(1481 - 19, 500, 19, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
            mesh.Translate(19, 0, 0)
            mesh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)

            ' Each case adds that setting's overlay and shows that entry's help text. Some cases
            ' draw only the carcass, and a name with no case, such as entries 45 to 48, keeps the
            ' help text shown before.
            Select Case DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value
                Case listSettings(0).nameSetting 'frontHeight
                    drawFrontHeight()
                    RichTextBox1.Text = listSettings(0).textSetting
                Case listSettings(1).nameSetting 'frontPosition
                    drawFrontPosition()
                    RichTextBox1.Text = listSettings(1).textSetting
                Case listSettings(2).nameSetting 'frontHandle
                    drawFrontNormal()
                    drawFrontHandle()
                    RichTextBox1.Text = listSettings(2).textSetting
                Case listSettings(3).nameSetting 'frontHandleSize
                    drawFrontNormal()
                    drawFrontHandleSize()
                    RichTextBox1.Text = listSettings(3).textSetting
                Case listSettings(4).nameSetting 'frontHandleDistHor
                    drawFrontNormal()
                    drawFrontHandleDistHor()
                    RichTextBox1.Text = listSettings(4).textSetting
                Case listSettings(5).nameSetting 'frontHandleDistVer
                    drawFrontNormal()
                    drawFrontHandleDistVer()
                    RichTextBox1.Text = listSettings(5).textSetting
                ' These two settings add no overlay, so only the carcass is shown.
                Case listSettings(6).nameSetting 'frontHingeTubeUse
                    RichTextBox1.Text = listSettings(6).textSetting
                Case listSettings(7).nameSetting 'frontHingeTubeDistBottom
                    RichTextBox1.Text = listSettings(7).textSetting
                Case listSettings(8).nameSetting 'frontHingeDistBottom
                    drawFrontHingeDistBottom()
                    RichTextBox1.Text = listSettings(8).textSetting
                Case listSettings(9).nameSetting 'frontHingeDistTop
                    drawFrontNormal()
                    drawFrontHingeDistTop()
                    RichTextBox1.Text = listSettings(9).textSetting
                Case listSettings(10).nameSetting 'frontHingeMaxDist
                    drawFrontNormal()
                    drawFrontHingeMaxDist()
                    RichTextBox1.Text = listSettings(10).textSetting
                Case listSettings(11).nameSetting 'frontHingeAdditionalHinge
                    drawFrontNormal()
                    drawFrontHingeAddHingeWidth()
                    RichTextBox1.Text = listSettings(11).textSetting
                Case listSettings(12).nameSetting 'frontDrawerset
                    drawFrontNormal()
                    drawFrontHingeMoveZ()
                    RichTextBox1.Text = listSettings(12).textSetting
                Case listSettings(13).nameSetting 'frontDrawerPlacement
                    drawFrontNormal()
                    drawFrontHingeMoveZ()
                    RichTextBox1.Text = listSettings(13).textSetting
                Case listSettings(14).nameSetting 'frontDrawerDivider
                    drawFrontNormal()
                    drawFrontHingeMoveZ()
                    RichTextBox1.Text = listSettings(14).textSetting
                Case listSettings(15).nameSetting 'frontDrawerType
                    drawFrontNormal()
                    drawFrontHingeMoveZ()
                    RichTextBox1.Text = listSettings(15).textSetting
                Case listSettings(16).nameSetting 'frontmdreiSystemEnabled
                    drawFrontNormal()
                    drawFrontHingeMoveZ()
                    RichTextBox1.Text = listSettings(16).textSetting
                Case listSettings(17).nameSetting 'frontmdreiHnDHeight
                    drawFrontNormal()
                    drawFrontHingeMoveZ()
                    RichTextBox1.Text = listSettings(17).textSetting
                Case listSettings(18).nameSetting 'frontmdreiZVNHeight
                    drawFrontNormal()
                    drawFrontHingeMoveZ()
                    RichTextBox1.Text = listSettings(18).textSetting
                Case listSettings(19).nameSetting 'frontmdreiSOHeight
                    drawFrontNormal()
                    drawFrontHingeMoveZ()
                    RichTextBox1.Text = listSettings(19).textSetting
                Case listSettings(20).nameSetting 'frontmdreiSchubladen
                    drawFrontNormal()
                    drawFrontHingeMoveZ()
                    RichTextBox1.Text = listSettings(20).textSetting
                Case listSettings(21).nameSetting 'frontPelraToUsePelraTo
                    drawFrontNormal()
                    drawFrontHingeMoveZ()
                    RichTextBox1.Text = listSettings(21).textSetting
                Case listSettings(22).nameSetting 'frontDrawerType
                    drawFrontDrawerType()
                    RichTextBox1.Text = listSettings(22).textSetting
                Case listSettings(23).nameSetting 'frontDrawerHeight
                    drawFrontDrawerHeight()
                    RichTextBox1.Text = listSettings(23).textSetting
                Case listSettings(24).nameSetting 'frontDrawerDepth
                    drawFrontDrawerDepth()
                    RichTextBox1.Text = listSettings(24).textSetting
                Case listSettings(25).nameSetting 'frontDrawerLegsHeight
                    drawFrontDrawerHeight()
                    RichTextBox1.Text = listSettings(25).textSetting
                Case listSettings(26).nameSetting 'frontDrawerLegsDistBottom
                    drawFrontDrawerDistBottom()
                    RichTextBox1.Text = listSettings(26).textSetting
                Case listSettings(27).nameSetting 'frontOnePosition
                    drawOneFrontDrawer()
                    RichTextBox1.Text = listSettings(27).textSetting
                Case listSettings(28).nameSetting 'frontFrameDistBottom 
                    drawFrontNormal()
                    drawFrontGapBottom()
                    RichTextBox1.Text = listSettings(28).textSetting
                Case listSettings(29).nameSetting 'frontFrameDistTop
                    drawFrontNormal()
                    drawFrontGapTop()
                    RichTextBox1.Text = listSettings(29).textSetting
                Case listSettings(30).nameSetting 'frontFrameDistLeft
                    drawFrontNormal()
                    drawFrontGapLeft()
                    RichTextBox1.Text = listSettings(30).textSetting
                Case listSettings(31).nameSetting 'frontFrameDistRight
                    drawFrontNormal()
                    drawFrontGapRight()
                    RichTextBox1.Text = listSettings(31).textSetting
                Case listSettings(32).nameSetting 'frontFrameDistInside
                    drawFrontGapInside()
                    RichTextBox1.Text = listSettings(32).textSetting
                Case listSettings(33).nameSetting 'frontGap2MS
                    drawFrontGap2MS()
                    RichTextBox1.Text = listSettings(33).textSetting
                Case listSettings(34).nameSetting 'frontFrameDistInlay
                    drawFrontGapInside()
                    RichTextBox1.Text = listSettings(34).textSetting
                Case listSettings(35).nameSetting 'frontDistInlay
                    drawFrontDistInlay()
                    RichTextBox1.Text = listSettings(35).textSetting
                Case listSettings(36).nameSetting 'frontFrameWidth
                    drawFrameWidth()
                    RichTextBox1.Text = listSettings(36).textSetting
                Case listSettings(37).nameSetting 'frontCaseOverlap
                    drawFrameWidth()
                    RichTextBox1.Text = listSettings(37).textSetting
                Case listSettings(38).nameSetting 'frontSpacing
                    drawFrameMinSize()
                    RichTextBox1.Text = listSettings(38).textSetting
                Case listSettings(39).nameSetting 'frontFillingOverlap
                    drawFrameFillingOverlap()
                    RichTextBox1.Text = listSettings(39).textSetting
                Case listSettings(40).nameSetting 'frontFrameType
                    drawFrameType()
                    RichTextBox1.Text = listSettings(40).textSetting

                Case listSettings(41).nameSetting 'frontType
                    drawFrameType()
                    RichTextBox1.Text = listSettings(41).textSetting
                Case listSettings(42).nameSetting 'frontDivider
                    drawFrameDivider()
                    RichTextBox1.Text = listSettings(42).textSetting
                Case listSettings(43).nameSetting 'frontTopAbfrage
                    drawFaceFrame()
                    RichTextBox1.Text = listSettings(43).textSetting
                Case listSettings(44).nameSetting 'frontBottomAbfrage
                    drawFaceFrame()
                    RichTextBox1.Text = listSettings(44).textSetting
                Case listSettings(49).nameSetting 'frontLegTubeDist
                    drawFaceFrame()
                    RichTextBox1.Text = listSettings(49).textSetting

                Case listSettings(50).nameSetting 'frontHingeDistTop
                    drawFaceFrame()
                    RichTextBox1.Text = listSettings(50).textSetting

                Case listSettings(51).nameSetting 'frontDrawerSetDepth
                    drawFaceFrame()
                    RichTextBox1.Text = listSettings(51).textSetting

                Case listSettings(52).nameSetting 'frontHangingListMin
                    drawFaceFrame()
                    RichTextBox1.Text = listSettings(52).textSetting

                Case listSettings(53).nameSetting 'frontsDivielder
                    drawFaceFrame()
                    RichTextBox1.Text = listSettings(53).textSetting

            End Select
            ' Zoom fit runs both before and after the entities are regenerated and the viewport is
            ' repainted.
            ViewportLayout1.ZoomFit()
            ViewportLayout1.Entities.Regen()
            ViewportLayout1.Invalidate()
            ViewportLayout1.Refresh()
            ViewportLayout1.ZoomFit()
        End If
    End Sub
    ''' <summary>
    ''' Draws the left door of the preview and usually a handle on it. The result depends on how
    ''' many rows the grid has, on the value in row 2 and on the current row index.
    ''' </summary>
    Private Sub drawFrontNormal()
        Dim mesh As Mesh

        ' With fewer than 4 rows there is no row 2 to read, so the door and handle are always
        ' drawn.
        If DataGridView1.RowCount < 4 Then
            'one Part
            mesh = Mesh.CreateBox(720 + 10, 19, 960 + 20, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
            ' The door runs from x 10 to 740, which is the left bay up to the middle panel, and
            ' from z 10 to 990. It sits at y -19, so its back face touches the carcass front at y
            ' 0.
            mesh.Translate(10, -19, 10)
            mesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)

            ' The handle is 8 by 30 by 128 and sits at y -49, which is directly on the door face
            ' (-19 - 30), and runs from z 822 to 950.
            mesh = Mesh.CreateBox(8, 30, 128, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
            mesh.Translate(700, -49, 822)
            mesh.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)
        Else
            'more than one Part
            If Val(DataGridView1.Item(1, 2).Value) = 4 Then
                ' When row 2 holds the value 4, a shorter door is drawn (z 10 to 940) and no
                ' handle is added.
                mesh = Mesh.CreateBox(720 + 10, 19, 940 - 10, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
                mesh.Translate(10, -19, 10)
                mesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)
            Else
                mesh = Mesh.CreateBox(720 + 10, 19, 960 + 20, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
                mesh.Translate(10, -19, 10)
                mesh.EntityData = New partDetails(0, 0, "front", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)
                ' Rows 2, 4 and 5 are the handle rows, whose own draw methods are called right
                ' after this one; any other row gets the standard handle.
                If DataGridView1.CurrentCell.RowIndex <> 2 And DataGridView1.CurrentCell.RowIndex <> 4 And DataGridView1.CurrentCell.RowIndex <> 5 Then
                    mesh = Mesh.CreateBox(8, 30, 128, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
                    mesh.Translate(700, -49, 822)
                    mesh.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)
                ElseIf DataGridView1.CurrentCell.RowIndex <> 2 Then
                    mesh = Mesh.CreateBox(8, 30, 128, Mesh.natureType.Plain, Mesh.edgeStyleType.Sharp)
                    mesh.Translate(600, -49, 822 - 100)
                    mesh.EntityData = New partDetails(0, 0, "handle", 0, 0, 0, 0, 0, 0, 0, 0)
                    ViewportLayout1.Entities.Add(mesh, 0, Color.Aqua)
                End If
            End If
        End If
        ' The camera switches to the top view after every front is drawn, whichever branch ran.
        ViewportLayout1.SetView(devDept.Eyeshot.viewType.Top)
    End Sub
End Class
