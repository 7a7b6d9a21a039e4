''' <summary>
''' Dialog form whose grid lists the active cabinet's row-of-holes values. On Load, fillList fills
''' listSettings and the grid. Entering a cell shows that row's help text and redraws the sketch.
''' Save copies the grid back by fixed row index and then redraws the cabinet.
''' </summary>
Public Class SettingsRoH

    ''' <summary>
    ''' One dataSettings per row, in a fixed order that fillParameter reads back by index 0 to 12.
    ''' After fillList it always holds 13 entries, and two of them may be empty placeholders.
    ''' </summary>
    Public listSettings As New List(Of dataSettings)

    ''' <summary>
    ''' Numeric value per list entry, sized to listSettings.Count in fillList. drawCabinet and
    ''' drawRoH update it with the value of the row the user enters. Slots for placeholder entries
    ''' are never filled.
    ''' </summary>
    Dim valListOfSettings() As Object

    ''' <summary>
    ''' Number of list entries counted by fillList, which is 13 as the list is built there; drawWall
    ''' compares the grid's row count against it.
    ''' </summary>
    Dim maxRows As Integer

    ''' <summary>
    ''' Row index from which drawWall switches back to the isometric view; fillList sets it to 4.
    ''' </summary>
    Dim minCabinetRow As Integer

    ''' <summary>
    ''' Wall the active cabinet stands on, copied in fillList. drawWall chooses its layout from 0, 1
    ''' or any other value.
    ''' </summary>
    Dim wallID As Integer

    ''' <summary>
    ''' Takes the active cabinet's width, the same value as cabWidth; cabDistZ and cabDistY below
    ''' take its height and depth.
    ''' </summary>
    Dim cabDistX As Double

    Dim cabDistZ As Double

    Dim cabDistY As Double

    Dim cabWidth As Double

    Dim cabHeight As Double

    Dim cabDepth As Double

    ''' <summary>
    ''' The overlap values of the active cabinet are copied here by fillList and are not changed by
    ''' this form.
    ''' </summary>
    Dim overlapTopFront As Double

    Dim overlapTopBack As Double

    Dim overlapBottomFront As Double

    Dim overlapBottomBack As Double

    Dim overlapLeftFront As Double

    Dim overlapLeftBack As Double

    Dim overlapRightFront As Double

    Dim overlapRightBack As Double

    Dim overlapTopLeft As Integer

    Dim overlapTopRight As Integer

    Dim overlapBottomLeft As Integer

    Dim overlapBottomRight As Integer

    ''' <summary>
    ''' The corner detail and plinth values are also copied from the active cabinet by fillList and
    ''' only held in these fields.
    ''' </summary>
    Dim detailTopLeft As Integer

    Dim detailTopRight As Integer

    Dim detailBottomLeft As Integer

    Dim detailBottomRight As Integer

    Dim detailPlinth As Integer

    Dim detailPlinthHeight As Integer

    ''' <summary>
    ''' Reads the Display section of the program's INI file to choose anti-aliasing, hardware
    ''' acceleration and renderer. These are set on the viewport before OnLoad creates its handle.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Anti-aliasing and hardware acceleration are opt-out: only the text "0" turns them off,
        ' and any other reading leaves them on.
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
        ' DirectX is opt-in: only "1" selects it, and every other reading falls back to OpenGL.
        If INI.Lesen("Display", "DirectX", iniTelteDex) = "1" Then
            ViewportLayout1.Renderer = devDept.Eyeshot.rendererType.DirectX
        Else
            ViewportLayout1.Renderer = devDept.Eyeshot.rendererType.OpenGL
        End If
        ' Unlocks the Eyeshot control in the constructor, so this happens before OnLoad starts
        ' setting up rendering.
        ViewportLayout1.Unlock("YOUR-EYESHOT-LICENSE-KEY")
    End Sub

    ''' <summary>
    ''' Prepares the viewport and captions, then calls MyBase.OnLoad last. That call raises Load, so
    ''' Settings_Load and fillList run only after the material, render options and grid columns here
    ''' are in place.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)

        Dim texturePathName As String = globalVars.texturePathName


        ' Creating the control and its graphics first makes sure the viewport's handle exists
        ' before the material and render options are applied to it.
        ViewportLayout1.CreateControl()
        ViewportLayout1.CreateGraphics()
        ' Wood material textured from the image file at TelteDex2017.texturPathAhorn1.
        ' Image.FromFile throws if that file is missing or unreadable, which stops the rest of
        ' OnLoad.
        Dim matHolz As New devDept.Graphics.Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1.0F, CType(CType(System.Drawing.Image.FromFile(TelteDex2017.texturPathAhorn1, True), Bitmap), System.Drawing.Image))

        matHolz.Density = 0.0008

        ViewportLayout1.Materials.Add(matHolz)

        ViewportLayout1.Shaded.ShowEdges = False

        ViewportLayout1.Shaded.ShadowMode = devDept.Graphics.shadowType.Flat

        ViewportLayout1.Rendered.PlanarReflections = False 'reflektion aus

        ViewportLayout1.Rendered.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.LastFrame
        ViewportLayout1.UseShaders = True

        ' Hides the origin symbol and the grid that the designer set up on the viewport.
        ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        ViewportLayout1.ActiveViewport.Grid.Visible = False

        ' Starts with an empty scene; drawRoH fills it once a grid cell is entered.
        ViewportLayout1.Entities.Clear()
        ' Title built from the language strings; fillList later appends the cabinet number and
        ' name.
        Me.Text = useLanguage.ButtonItem84_Settings & " - " & useLanguage.ButtonItem6_Lochreihe

        ButtonX2.Text = useLanguage.SettingVerticalAbbrechenLanguage
        ButtonX1.Text = useLanguage.SettingVerticalSichernLanguage

        ' For startPelraToCustomer the designer columns are replaced by two new columns with
        ' German headers. The rest of the code relies only on position: name in column 0, value in
        ' column 1.
        If startPelraToCustomer Then
            DataGridView1.Columns.Clear()
            DataGridView1.Columns.Add("", "Beschreibung")
            DataGridView1.Columns.Add("", "Wert")
        End If

        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Builds listSettings from the active cabinet and mirrors it into the grid. The entry order is
    ''' a contract with fillParameter and drawRoH, which both act on fixed indices, so adding or
    ''' moving an entry shifts every later index.
    ''' </summary>
    Private Sub fillList()
        ' Shows a one-based cabinet number: with cabParameterActive = 2 the title ends in "(3 -
        ' name)".
        Me.Text = useLanguage.ButtonItem84_Settings & " - " & useLanguage.ButtonItem6_Lochreihe &
            " (" & cabParameterActive + 1 & " - " & globalVars.cabParameterList(cabParameterActive).cabName & ")"
        listSettings.Clear()
        ' Each entry carries the display name, the picture shown in PictureBox1, the help text for
        ' RichTextBox1 and the current value from the active cabinet.
        listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_RoHDistBottomConst,
                                          My.Resources.flag_germany,
                                          cabConstants.SettingsCabinetText_RoHDistBottomHilfe1Const,
                                          cabParameterList(cabParameterActive).cabRowOfHolesDistBottom))
        listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_RoHDistTopConst,
                                          My.Resources.flag_germany,
                                          cabConstants.SettingsCabinetText_RoHDistTopHilfe1Const,
                                          cabParameterList(cabParameterActive).cabRowOfHolesDistTop))
        listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_RoHDistFrontConst,
                                          My.Resources.flag_germany,
                                          cabConstants.SettingsCabinetText_RoHDistFrontHilfe1Const,
                                          cabParameterList(cabParameterActive).cabRowOfHolesDistFront))
        listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_RoHDistBackConst,
                                          My.Resources.flag_germany,
                                          cabConstants.SettingsCabinetText_RoHDistBackHilfe1Const,
                                          cabParameterList(cabParameterActive).cabRowOfHolesDistBack))
        listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_RoHDepthConst,
                                          My.Resources.flag_germany,
                                          cabConstants.SettingsCabinetText_RoHDepthHilfe1Const,
                                          cabParameterList(cabParameterActive).cabRowOfHolesDepth))
        listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_RoHDiameterConst,
                                          My.Resources.flag_germany,
                                          cabConstants.SettingsCabinetText_RoHDiameterHilfe1Const,
                                          cabParameterList(cabParameterActive).cabRowOfHolesDiameter))
        listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_RoHMaxDepthConst,
                                          My.Resources.flag_germany,
                                          cabConstants.SettingsCabinetText_RoHMaxDepthHilfe1Const,
                                          cabParameterList(cabParameterActive).cabRowOfHolesMaxDepth))
        listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_RoHPosRow3Const,
                                          My.Resources.flag_germany,
                                          cabConstants.SettingsCabinetText_RoHPosRow3Hilfe1Const,
                                          cabParameterList(cabParameterActive).cabRowOfHolesPosRow3))
        listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_RoHDistConst,
                                         My.Resources.flag_germany,
                                         cabConstants.SettingsCabinetText_RoHDistHilfe1Const,
                                         cabParameterList(cabParameterActive).cabRowOfHolesDist))
        listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_ShelfDistConst,
                                         My.Resources.flag_germany,
                                         cabConstants.SettingsCabinetText_ShelfDistHilfe1Const,
                                         cabParameterList(cabParameterActive).cabShelfDist))
        ' The boolean is stored as the text "1" or "0", which is the form the grid shows and the
        ' form fillParameter tests when saving.
        If cabParameterList(cabParameterActive).cabRowOfHolesEqualDist Then
            listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_RoHEqualDistConst,
                                          My.Resources.flag_germany,
                                          useLanguage.SettingsCabinetText_RoHEqualDistHilfe1 & vbCrLf & useLanguage.SettingsCabinetText_RoHEqualDistHilfe2,
                                          "1"))
        Else
            listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_RoHEqualDistConst,
                              My.Resources.flag_germany,
                              useLanguage.SettingsCabinetText_RoHEqualDistHilfe1 & vbCrLf & useLanguage.SettingsCabinetText_RoHEqualDistHilfe2,
                              "0"))
        End If

        ' When checkVersionOK(202316) fails, a placeholder with empty name and value takes the
        ' slot. The list still has 13 entries, so every entry keeps its index.
        If checkVersionOK(202316) Then
            listSettings.Add(New dataSettings(cabConstants.SettingsCabinetText_RoHInBackWidth,
                              My.Resources.flag_germany,
                              cabConstants.SettingsCabinetText_RoHInBackHilfe1Const,
                              cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth))
        Else
            ' The placeholder's empty value also keeps it out of the grid in the loop further
            ' down.
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
        End If

        If checkVersionOK(202316) Then
            ' The flag is stored as "1" or "0" like the equal-distance entry, and row 12's key
            ' filter only lets these two digits be typed.
            If cabParameterList(cabParameterActive).cabRowOfHolesStayInDist = False Then
                listSettings.Add(New dataSettings(useLanguage.SettingsCabinetText_RoHRefToBottom, My.Resources.flag_germany,
                                                  useLanguage.SettingsCabinetText_RoHRefToBottomHilfe1, "0"))
            Else
                listSettings.Add(New dataSettings(useLanguage.SettingsCabinetText_RoHRefToBottom, My.Resources.flag_germany,
                                                  useLanguage.SettingsCabinetText_RoHRefToBottomHilfe1, "1"))
            End If

        Else
            ' Same placeholder for the stay-in-distance entry, the last of the 13.
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))
        End If

        ' Placeholders are counted too, so this is 13 whichever version branches were taken.
        maxRows = listSettings.Count

        minCabinetRow = 4
        ' The values below are read from the same active cabinet as the list above and kept in the
        ' form's fields.
        wallID = globalVars.cabParameterList(globalVars.cabParameterActive).cabWall
        cabDistX = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop
        cabDistZ = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop
        cabDistY = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop
        cabWidth = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaWidthprop
        cabHeight = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaHeightprop
        cabDepth = globalVars.cabParameterList(globalVars.cabParameterActive).cabParaDepthprop

        overlapTopFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopFront
        overlapTopBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopBack
        overlapBottomFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomFront
        overlapBottomBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomBack
        overlapLeftFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapLeftSideFront
        overlapLeftBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapLeftSideBack
        overlapRightFront = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapRightSideFront
        overlapRightBack = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapRightSideBack

        detailTopLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopLeftprop
        detailTopRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailTopRightprop
        detailBottomLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomLeftprop
        detailBottomRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabDetailBottomRightprop

        overlapTopLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopLeft
        overlapTopRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapTopRight
        overlapBottomLeft = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomLeft
        overlapBottomRight = globalVars.cabParameterList(globalVars.cabParameterActive).cabOverlapBottomRight

        detailPlinth = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthType
        detailPlinthHeight = globalVars.cabParameterList(globalVars.cabParameterActive).cabPlinthHeight

        Dim i As Integer
        i = 0
        ' One slot per list entry. Only entries with a value get a grid row and a slot, filled in
        ' order.
        ReDim valListOfSettings(0 To listSettings.Count - 1)
        If listSettings.Count > 0 Then
            DataGridView1.Rows.Clear()
            For Each setting As dataSettings In listSettings
                ' Entries whose value is the empty string, the placeholders, get no grid row.
                ' Because they are the last two entries, grid row i still matches listSettings(i)
                ' for every row shown.
                If setting.valSetting <> "" Then
                    If setting.valSetting Is Nothing Then
                        DataGridView1.Rows.Add(setting.nameSetting, "")
                    Else
                        ' Values arriving as "True" or "False" are shown as "1" or "0". Val, used
                        ' when saving, reads "True" as 0 but "1" as 1, so this keeps such values
                        ' readable.
                        If setting.valSetting = "True" Then
                            DataGridView1.Rows.Add(setting.nameSetting, "1")
                        ElseIf setting.valSetting = "False" Then
                            DataGridView1.Rows.Add(setting.nameSetting, "0")
                        Else
                            DataGridView1.Rows.Add(setting.nameSetting, setting.valSetting)
                        End If
                    End If
                    ' Overwritten on each pass, so after loading the help box shows the text of
                    ' the last row added until a cell is entered.
                    RichTextBox1.Text = setting.textSetting
                    ' i counts only rows that were added, so when both placeholders are present
                    ' the last two slots stay empty.
                    valListOfSettings(i) = setting.valSetting
                    i += 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the edited grid back into listSettings and writes each entry to the active cabinet by
    ''' fixed index. It then restores the cabinet's Z angle from its wall and redraws it. Called
    ''' only from the save button.
    ''' </summary>
    Private Sub fillParameter()
        ' Iterates the grid rows, not the list, so placeholder entries without a row keep their
        ' empty value.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1

            ' Val only accepts a dot as decimal separator, so commas become dots first: "12,5"
            ' turns into 12.5, while Val("12,5") would give 12. An empty cell reads as 0.
            listSettings(i).valSetting = Val(Replace(CType(DataGridView1.Item(1, i).Value, String), ",", "."))
            ' Turning the number back into text may use the current culture's comma (12.5 becoming
            ' "12,5"), so the comma is replaced again for the Val calls below.
            listSettings(i).valSetting = Replace(listSettings(i).valSetting, ",", ".")

        Next i

        ' Fixed mapping from list index to cabinet field; it matches the order in which fillList
        ' adds the entries.
        globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBottom = Val(listSettings(0).valSetting)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistTop = Val(listSettings(1).valSetting)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistFront = Val(listSettings(2).valSetting)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDistBack = Val(listSettings(3).valSetting)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDepth = Val(listSettings(4).valSetting)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDiameter = Val(listSettings(5).valSetting)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesMaxDepth = Val(listSettings(6).valSetting)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesPosRow3 = Val(listSettings(7).valSetting)
        globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesDist = Val(listSettings(8).valSetting)

        globalVars.cabParameterList(globalVars.cabParameterActive).cabShelfDist = Val(listSettings(9).valSetting)

        ' Only a value reading as 1 sets equal distances; 0, an empty cell or any other number
        ' clears it.
        If (Val(listSettings(10).valSetting) = "1") Then
            globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesEqualDist = True
        Else
            globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesEqualDist = False
        End If

        ' Entries 11 and 12 are written only when the grid shows their rows; their placeholders
        ' have none.
        If DataGridView1.Rows.Count > 11 Then
            globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesInBackWidth = Val(listSettings(11).valSetting)
        End If
        If DataGridView1.Rows.Count > 12 Then

            ' As for row 10, only 1 sets the flag and every other number clears it.
            If (Val(listSettings(12).valSetting) = 1) Then
                globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesStayInDist = True
            Else
                globalVars.cabParameterList(globalVars.cabParameterActive).cabRowOfHolesStayInDist = False
            End If

        End If

        ' Before the redraw, wall 1 turns the cabinet to 270 degrees, wall 2 to 90, and any other
        ' wall to 0.
        If globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 1 Then
            changeVarsUI.cabParameterList_cabAngleZprop(270)
        ElseIf globalVars.cabParameterList(globalVars.cabParameterActive).cabWall = 2 Then
            changeVarsUI.cabParameterList_cabAngleZprop(90)
        Else
            changeVarsUI.cabParameterList_cabAngleZprop(0)
        End If
        ' Redraws the cabinet with the values just written; the calling button closes the dialog
        ' afterwards.
        TelteDex2017.drawCabinetLocal(0)
    End Sub

    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
    End Sub

    ''' <summary>
    ''' Every cell entry refreshes the help text, picture and sketch for that row.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEnter

        drawCabinet()
    End Sub

    ''' <summary>
    ''' Raised from MyBase.OnLoad at the end of the OnLoad override, so the viewport and columns are
    ''' ready when the grid is filled.
    ''' </summary>
    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        fillList()

        ' Removing the user's new-row keeps the grid at exactly the rows fillList added, which
        ' fillParameter's loop over Rows.Count relies on. Blocking deletes and column moves keeps
        ' row indices fixed and the value column at index 1.
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToOrderColumns = False

    End Sub

    ''' <summary>
    ''' Closes without calling fillParameter, so nothing is written back to the cabinet.
    ''' </summary>
    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Values are written and the cabinet redrawn before the form closes.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        fillParameter()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws a room of three walls with a cabinet against each, the one on the cabinet's wall in
    ''' red. For rows above 0 it adds a half-size red box, and for rows 1 to 3 a green arrow. The
    ''' whole scene is rebuilt from scratch on each call.
    ''' </summary>
    Sub drawWall()

        ' When the grid shows at least maxRows rows, wallID is taken from the value in row 0;
        ' otherwise the value copied in fillList is kept.
        If DataGridView1.Rows.Count >= maxRows Then
            wallID = Val(DataGridView1.Item(1, 0).Value)
        End If

        ViewportLayout1.Entities.Clear()
        ViewportLayout1.ActiveViewport.Labels.Clear()

        Dim mesh1 As devDept.Eyeshot.Entities.Mesh

        ' Fixed scene sizes: walls 4000 long, 100 thick and 10 high; cabinets 1000 wide, 500 deep
        ' and 2000 high.
        Dim meshDepthBack As Integer = 4000
        Dim meshDepthLeft As Integer = 4000

        Dim meshDepthLeftD As Integer = 100

        Dim shelfSi As Integer = 1000
        Dim shelfDepth As Integer = 500
        Dim shelfHeight As Integer = 2000


        ' Left wall: the 100 by 4000 slab is moved to x -100..0 and y -4000..0, just outside the
        ' room.
        mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(meshDepthLeftD, meshDepthBack, 10, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        mesh1.Translate(-meshDepthLeftD, -meshDepthBack, 0)
        mesh1.EntityData = New partDetails(0, 0, "w1", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

        ' Back wall: 4000 by 100 at the origin, covering y 0..100 behind the room.
        mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(meshDepthLeft, meshDepthLeftD, 10, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        mesh1.Translate(0, 0, 0)
        mesh1.EntityData = New partDetails(0, 0, "w0", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

        ' Right wall: the same slab as the left one, moved to x 4000..4100.
        mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(meshDepthLeftD, meshDepthBack, 10, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
        mesh1.Translate(meshDepthLeft, -meshDepthBack, 0)
        mesh1.EntityData = New partDetails(0, 0, "w2", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

        ' Wall 0: the cabinet on the back wall is red, at x 0..1000 and y -500..0, in front of the
        ' back wall's face.
        If wallID = 0 Then

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(shelfSi, shelfDepth, shelfHeight, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh1.Translate(0, -shelfDepth, 0)
            mesh1.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)

            ' Rows above 0 add a half-size box 1000 further along the wall; rows 1 to 3 also get
            ' an arrow and a view direction.
            If DataGridView1.CurrentCell.RowIndex > 0 Then
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(shelfSi / 2, shelfDepth / 2, shelfHeight / 2, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                mesh1.Translate(shelfSi * 2, -shelfDepth, shelfHeight / 2)
                mesh1.EntityData = New partDetails(0, 0, "s11", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)

                If DataGridView1.CurrentCell.RowIndex = 1 Then

                    ' Row 1: the arrow starts on the cabinet's right face at half depth and half
                    ' height and points along +X, with shelfSi - 80 = 920 as its length argument.
                    mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(shelfSi, -shelfDepth / 2, shelfHeight / 2), New devDept.Geometry.Vector3D(1, 0, 0), 50, shelfSi - 80, 80, 80, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                    ViewportLayout1.SetView(devDept.Eyeshot.viewType.Top)

                ElseIf DataGridView1.CurrentCell.RowIndex = 2 Then

                    ' Row 2: a vertical arrow rises from the floor at the small box's front corner
                    ' (2000, -500), with length argument shelfHeight / 2 - 80 = 920.
                    mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(shelfSi * 2, -shelfDepth, 0), New devDept.Geometry.Vector3D(0, 0, 1), 50, shelfHeight / 2 - 80, 80, 80, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                    ViewportLayout1.SetView(devDept.Eyeshot.viewType.Top)

                ElseIf DataGridView1.CurrentCell.RowIndex = 3 Then

                    ' Row 3: the arrow starts at the back wall's face, y 0, at half height and
                    ' points toward -Y, with length argument shelfDepth / 2 - 80 = 170.
                    mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(shelfSi * 2, 0, shelfHeight / 2), New devDept.Geometry.Vector3D(0, -1, 0), 50, shelfDepth / 2 - 80, 80, 80, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                    ViewportLayout1.SetView(devDept.Eyeshot.viewType.Front)

                End If

                ViewportLayout1.Entities.Add(mesh1, 0, Color.Green)

            End If


            ' The other two cabinets stay aqua: one along the left wall at x 0..500 and y
            ' -4000..-3000, one along the right wall at x 3500..4000 and y -1000..0.
            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(shelfDepth, shelfSi, shelfHeight, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh1.Translate(0, -meshDepthBack, 0)
            mesh1.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(shelfDepth, shelfSi, shelfHeight, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh1.Translate(meshDepthLeft - shelfDepth, -shelfSi, 0)
            mesh1.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)
        ElseIf wallID = 1 Then
            ' Wall 1: the back and right cabinets are aqua and the left-wall cabinet at y
            ' -4000..-3000 is red.
            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(shelfSi, shelfDepth, shelfHeight, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh1.Translate(0, -shelfDepth, 0)
            mesh1.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(shelfDepth, shelfSi, shelfHeight, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh1.Translate(0, -meshDepthBack, 0)
            mesh1.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)

            If DataGridView1.CurrentCell.RowIndex > 0 Then
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(shelfDepth / 2, shelfSi / 2, shelfHeight / 2, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                ' The small box's y position comes from cabDimensions.roomDepth1 rather than
                ' meshDepthBack, so where it lands depends on that room value.
                mesh1.Translate(shelfDepth / 2, -cabDimensions.roomDepth1 + shelfSi * 2, shelfHeight / 2)
                mesh1.EntityData = New partDetails(0, 0, "s11", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)

                If DataGridView1.CurrentCell.RowIndex = 1 Then

                    ' Row 1's arrow points along +Y, row 2's rises from the floor and row 3's
                    ' points along +X; all take their y from roomDepth1, like the box.
                    mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(shelfDepth / 2, -cabDimensions.roomDepth1 + shelfSi, shelfHeight / 2), New devDept.Geometry.Vector3D(0, 1, 0), 50, shelfSi - 80, 80, 80, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                    ViewportLayout1.SetView(devDept.Eyeshot.viewType.Right)

                ElseIf DataGridView1.CurrentCell.RowIndex = 2 Then

                    mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(shelfDepth, -cabDimensions.roomDepth1 + shelfSi * 2, 0), New devDept.Geometry.Vector3D(0, 0, 1), 50, shelfHeight / 2 - 80, 80, 80, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                    ViewportLayout1.SetView(devDept.Eyeshot.viewType.Right)

                ElseIf DataGridView1.CurrentCell.RowIndex = 3 Then

                    mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(0, -cabDimensions.roomDepth1 + shelfSi * 2, shelfHeight / 2), New devDept.Geometry.Vector3D(1, 0, 0), 50, shelfDepth / 2 - 80, 80, 80, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                    ViewportLayout1.SetView(devDept.Eyeshot.viewType.Bottom)

                End If

                ViewportLayout1.Entities.Add(mesh1, 0, Color.Green)

            End If


            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(shelfDepth, shelfSi, shelfHeight, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh1.Translate(meshDepthLeft - shelfDepth, -shelfSi, 0)
            mesh1.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

        Else
            ' Any other wall value: the right-wall cabinet at x 3500..4000 is red, and the small
            ' box and arrows are placed from cabDimensions.roomWidth.
            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(shelfSi, shelfDepth, shelfHeight, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh1.Translate(0, -shelfDepth, 0)
            mesh1.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(shelfDepth, shelfSi, shelfHeight, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh1.Translate(0, -meshDepthBack, 0)
            mesh1.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(shelfDepth, shelfSi, shelfHeight, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh1.Translate(meshDepthLeft - shelfDepth, -shelfSi, 0)
            mesh1.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)

            If DataGridView1.CurrentCell.RowIndex > 0 Then
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(shelfDepth / 2, shelfSi / 2, shelfHeight / 2, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                mesh1.Translate(cabDimensions.roomWidth - shelfDepth, -shelfSi * 2, shelfHeight / 2)
                mesh1.EntityData = New partDetails(0, 0, "s11", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)

                If DataGridView1.CurrentCell.RowIndex = 1 Then

                    mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(cabDimensions.roomWidth - shelfDepth / 2, -shelfSi, shelfHeight / 2), New devDept.Geometry.Vector3D(0, -1, 0), 50, shelfSi / 2 - 80, 80, 80, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                    ViewportLayout1.SetView(devDept.Eyeshot.viewType.Left)

                ElseIf DataGridView1.CurrentCell.RowIndex = 2 Then

                    mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(cabDimensions.roomWidth - shelfDepth, -shelfSi * 2, 0), New devDept.Geometry.Vector3D(0, 0, 1), 50, shelfHeight / 2 - 80, 80, 80, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                    ViewportLayout1.SetView(devDept.Eyeshot.viewType.Left)

                ElseIf DataGridView1.CurrentCell.RowIndex = 3 Then

                    mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(New devDept.Geometry.Point3D(cabDimensions.roomWidth, -shelfSi * 2, shelfHeight / 2), New devDept.Geometry.Vector3D(-1, 0, 0), 50, shelfDepth / 2 - 80, 80, 80, 12, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                    ' In this layout row 3 switches to the isometric view, where the other wall
                    ' layouts use an axis view.
                    ViewportLayout1.SetView(devDept.Eyeshot.viewType.Isometric)

                End If

                ViewportLayout1.Entities.Add(mesh1, 0, Color.Green)

            End If

        End If


        ' Labels 0, 1 and 2 float 100 above each wall's cabinet and name the wall numbers that
        ' wallID selects.
        Dim stringFont As Font
        stringFont = New Font("Arial", 20)
        Dim g As devDept.Eyeshot.Labels.LeaderAndText
        g = New devDept.Eyeshot.Labels.LeaderAndText(shelfSi / 2, -shelfDepth - 100, shelfHeight + 100, "0", stringFont, Control.DefaultForeColor, New devDept.Geometry.Vector2D(1, 0))
        ViewportLayout1.ActiveViewport.Labels.Add(g)

        g = New devDept.Eyeshot.Labels.LeaderAndText(shelfDepth + 100, -meshDepthBack + shelfSi / 2, shelfHeight + 100, "1", stringFont, Control.DefaultForeColor, New devDept.Geometry.Vector2D(1, 0))
        ViewportLayout1.ActiveViewport.Labels.Add(g)

        g = New devDept.Eyeshot.Labels.LeaderAndText(meshDepthLeft - shelfDepth - 100, -shelfSi / 2, shelfHeight + 100, "2", stringFont, Control.DefaultForeColor, New devDept.Geometry.Vector2D(1, 0))
        ViewportLayout1.ActiveViewport.Labels.Add(g)

        ' Row 0 and rows from minCabinetRow (4) on use the isometric view; rows 1 to 3 keep the
        ' view chosen with their arrow.
        If DataGridView1.CurrentCell.RowIndex = 0 Or DataGridView1.CurrentCell.RowIndex >= minCabinetRow Then
            ViewportLayout1.SetView(devDept.Eyeshot.viewType.Isometric)
        End If

        ' The scene is fitted, regenerated and repainted, then fitted again so the final zoom uses
        ' the regenerated entities.
        ViewportLayout1.ZoomFit()

        ViewportLayout1.Entities.Regen()
        ViewportLayout1.Invalidate()

        ViewportLayout1.Refresh()
        ViewportLayout1.ZoomFit()
    End Sub

    ''' <summary>
    ''' Entry point for a cell change: shows the current row's help text and picture, stores its
    ''' number and redraws the row-of-holes sketch. Does nothing when the grid has no current cell.
    ''' </summary>
    Sub drawCabinet()

        If Not DataGridView1.CurrentCell Is Nothing Then


            Dim rowIndex As Integer = DataGridView1.CurrentCell.RowIndex

            ' Guards against a row index beyond the list. Grid row i is listSettings(i) because
            ' hidden placeholders only occur at the end.
            If rowIndex < listSettings.Count Then
                RichTextBox1.Text = (listSettings(rowIndex).textSetting)
            End If

            ' Finds the list entry by the name in column 0 rather than by index, stores the row's
            ' number in valListOfSettings and shows the entry's picture. Every entry with that
            ' name is updated.
            For x As Integer = 0 To listSettings.Count - 1
                If listSettings(x).nameSetting = DataGridView1.Item(0, rowIndex).Value Then
                    valListOfSettings(x) = Val(DataGridView1.Item(1, rowIndex).Value)
                    PictureBox1.Image = listSettings(x).pictureSetting
                End If
            Next

            If DataGridView1.CurrentCell.RowIndex >= 0 Then

                ' drawRoH repeats the name lookup itself, so it also works when called without
                ' this method.
                drawRoH()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds a fixed sample carcass, not scaled to the cabinet's values, with two rows of pin
    ''' holes in the left side. It then adds red arrows or extra parts that show what the current
    ''' row sets, and picks the view.
    ''' </summary>
    Sub drawRoH()

        If Not DataGridView1.CurrentCell Is Nothing Then

            Dim rowIndex As Integer = DataGridView1.CurrentCell.RowIndex
            For x As Integer = 0 To listSettings.Count - 1

                If listSettings(x).nameSetting = DataGridView1.Item(0, rowIndex).Value Then

                    valListOfSettings(x) = Val(DataGridView1.Item(1, rowIndex).Value)
                    PictureBox1.Image = listSettings(x).pictureSetting

                End If

            Next

            ' Entities and labels are cleared so each call draws the whole sketch anew rather than
            ' adding to the last one.
            ViewportLayout1.Entities.Clear()

            ViewportLayout1.ActiveViewport.Labels.Clear()

            Dim mesh1 As devDept.Eyeshot.Entities.Mesh
            ' Left side, 19 thick, 500 deep and 500 high, at the origin. All carcass parts use a
            ' red with alpha 50, so the holes behind them stay visible.
            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 500, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh1.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.FromArgb(50, 255, 0, 0))

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(19, 500, 500, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' Right side moved to x 231, which leaves an inner width of 231 - 19 = 212, the width
            ' of the top and bottom.
            mesh1.Translate(231, 0, 0)
            mesh1.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.FromArgb(50, 255, 0, 0))

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(212, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            ' The top sits at z 500 - 19 = 481 between the sides; the bottom sits at z 0.
            mesh1.Translate(19, 0, 481)
            mesh1.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.FromArgb(50, 255, 0, 0))

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(212, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
            mesh1.Translate(19, 0, 0)
            mesh1.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.FromArgb(50, 255, 0, 0))

            ' Pin hole: an 8-sided cylinder of radius 4 and height 13, turned a quarter around Y
            ' so its axis runs along +X. Placed at x 6 it reaches 6 + 13 = 19, the inner face of
            ' the left side.
            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            ' Front row at y 37, back row at y 450, each with four holes at z 80, 112, 144 and
            ' 176, a pitch of 32.
            mesh1.Translate(6, 37, 80)
            mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            mesh1.Translate(6, 37, 112)
            mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            mesh1.Translate(6, 37, 144)
            mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            mesh1.Translate(6, 37, 176)
            mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            mesh1.Translate(6, 450, 80)
            mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            mesh1.Translate(6, 450, 112)
            mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            mesh1.Translate(6, 450, 144)
            mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

            mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
            mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
            mesh1.Translate(6, 450, 176)
            mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

            'Tiefe unten
            If DataGridView1.CurrentCell.RowIndex = 0 Then

                ' Row 0: an arrow at the front hole row (y 37) placed on the bottom panel's upper
                ' face (z 19).
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, -1, 0))
                mesh1.Translate(0, 37, 19)
                mesh1.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)

            ElseIf DataGridView1.CurrentCell.RowIndex = 1 Then
                ' Row 1: the same arrow turned the other way and placed at z 481, under the top.
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(0, 37, 481)
                mesh1.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)

            ElseIf DataGridView1.CurrentCell.RowIndex = 2 Then
                ' Rows 2 and 3: arrows outside the front edge (y -30) and behind the back edge (y
                ' 520), at height 100.
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                mesh1.Translate(0, -30, 100)
                mesh1.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)
            ElseIf DataGridView1.CurrentCell.RowIndex = 3 Then
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, -1))
                mesh1.Translate(0, 520, 100)
                mesh1.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)
            ElseIf DataGridView1.CurrentCell.RowIndex = 4 Or DataGridView1.CurrentCell.RowIndex = 5 Then
            ElseIf DataGridView1.CurrentCell.RowIndex = 6 Then
                ' Rows 4 and 5 fall into the empty branch above and show only the carcass. Row 6
                ' draws two 150-long arrows at y 330 and 170, turned in opposite directions around
                ' Z.
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 150, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                mesh1.Translate(0, 330, 100)
                mesh1.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 150, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, -1))
                mesh1.Translate(0, 170, 100)
                mesh1.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)
            ElseIf DataGridView1.CurrentCell.RowIndex = 7 Then

                ' Row 7: adds a third hole row midway at y 250, plus a 250-long arrow starting
                ' from the front edge (y 0) at height 100.
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(6, 250, 80)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(6, 250, 112)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(6, 250, 144)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(6, 250, 176)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)
                'lochreihe

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 250, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                mesh1.Translate(0, 0, 100)
                mesh1.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)
            ElseIf DataGridView1.CurrentCell.RowIndex = 8 Then
                ' Row 8: a short arrow, length 20, at the front row's lowest hole (y 37, z 80).
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 20, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, -1, 0))
                mesh1.Translate(0, 37, 80)
                mesh1.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)
            ElseIf DataGridView1.CurrentCell.RowIndex = 9 Then
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 20, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                ' A zero angle leaves this arrow unturned.
                mesh1.Rotate(0, New devDept.Geometry.Vector3D(0, -1, 0))
                mesh1.Translate(0, 37, 250)
                mesh1.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)

                ' Row 9: a shelf 200 wide at x 19 + 6 = 25, so it ends at 225 and leaves 6 on each
                ' side of the 212 inner width. It lies at z 231..250, and the arrow sits at its
                ' upper face, z 250.
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateBox(200, 500, 19, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Sharp)
                mesh1.Translate(19 + 6, 0, 231)
                mesh1.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.FromArgb(50, 255, 0, 0))

            ElseIf DataGridView1.CurrentCell.RowIndex = 10 Then
                ' Row 10 combines the bottom and top arrows of rows 0 and 1.
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, -1, 0))
                mesh1.Translate(0, 37, 19)
                mesh1.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(0, 37, 481)
                mesh1.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)
            ElseIf DataGridView1.CurrentCell.RowIndex = 11 Then
                ' Row 11: the second quarter turn around Z swings the hole axis from +X to +Y, so
                ' these four holes start at the back edge y 500 at x 125. Four more holes at x 230
                ' run along +X into the right side, which covers x 231..250.
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                mesh1.Translate(125, 500, 80)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                mesh1.Translate(125, 500, 112)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                mesh1.Translate(125, 500, 144)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 0, 1))
                mesh1.Translate(125, 500, 176)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(230, 37, 80)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(230, 37, 112)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(230, 37, 144)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(230, 37, 176)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(230, 450, 80)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(230, 450, 112)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(230, 450, 144)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateCylinder(4, 13, 8)
                mesh1.Rotate(Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(230, 450, 176)
                mesh1.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Aqua)

                ' An arrow at x 100 on the back edge, level with the lowest hole.
                mesh1 = devDept.Eyeshot.Entities.Mesh.CreateArrow(10, 50, 15, 20, 8, devDept.Eyeshot.Entities.Mesh.natureType.Plain, devDept.Eyeshot.Entities.Mesh.edgeStyleType.Free)
                mesh1.Rotate(-Math.PI / 2, New devDept.Geometry.Vector3D(0, 1, 0))
                mesh1.Translate(100, 500, 80)
                mesh1.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(mesh1, 0, Color.Red)

            End If

            ' Row 9 shows the shelf from the right; every other row uses the bottom view.
            If DataGridView1.CurrentCell.RowIndex = 9 Then
                ViewportLayout1.SetView(devDept.Eyeshot.viewType.Right)
            Else
                ViewportLayout1.SetView(devDept.Eyeshot.viewType.Bottom)
            End If

            ' Same fit, regenerate, repaint and refit sequence as in drawWall.
            ViewportLayout1.ZoomFit()

            ViewportLayout1.Entities.Regen()
            ViewportLayout1.Invalidate()

            ViewportLayout1.Refresh()
            ViewportLayout1.ZoomFit()

        End If
    End Sub

    ''' <summary>
    ''' Swaps PictureBox1 and the viewport, which fill the same panel; the button caption names the
    ''' mode the next click switches to. The designer hides this button.
    ''' </summary>
    Private Sub ButtonX3_Click(sender As Object, e As EventArgs) Handles ButtonX3.Click
        If ButtonX3.Text = "2D" Then

            ButtonX3.Text = "3D"
            PictureBox1.Visible = True
            ViewportLayout1.Visible = False

        Else

            ButtonX3.Text = "2D"
            PictureBox1.Visible = False
            ViewportLayout1.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Editing-control field whose KeyPress is also wired to txtmontant_keypress through Handles.
    ''' EditingControlShowing removes that handler from it.
    ''' </summary>
    WithEvents txtmontant As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' When editing starts in the value column, the row-12 key filter is attached to the grid's
    ''' editing control. In other columns the handler is removed from txtmontant, and any exception
    ''' there is ignored.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing

        If Me.DataGridView1.CurrentCell.ColumnIndex = 1 Then

            AddHandler CType(e.Control, DataGridViewTextBoxEditingControl).KeyPress, AddressOf txtmontant_keypress

        Else
            Try
                RemoveHandler txtmontant.KeyPress, AddressOf txtmontant_keypress
            Catch ex As Exception

            End Try


        End If
    End Sub


    ''' <summary>
    ''' Restricts typing in row 12, the stay-in-distance flag when it is shown, to the digits 0 and
    ''' 1; keys in other rows pass unchanged.
    ''' </summary>
    Private Sub txtmontant_keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtmontant.KeyPress
        Dim val As String = ""

        If DataGridView1.CurrentCell.RowIndex = 12 Then
            val = "01"

        End If


        If DataGridView1.CurrentCell.RowIndex = 12 Then
            ' InStr returns 0 when the key is not in "01", so any other key, Backspace included,
            ' has its KeyChar replaced.
            If InStr(val, e.KeyChar) = 0 Then
                e.KeyChar = ""

            Else

                ' A digit different from the current value is written straight into the cell,
                ' editing ends and the sketch redraws, so one keystroke commits the flag without
                ' Enter. Typing the current value only ends the edit.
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
