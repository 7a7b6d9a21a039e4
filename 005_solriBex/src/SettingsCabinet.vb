Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry

''' <summary>
''' Dialog that edits one cabinet of the global cabParameterList, the entry at cabParameterActive,
''' through a two-column grid and previews the selected parameter in an Eyeshot viewport. OnLoad
''' sets up the viewport and labels and then raises Load, whose handler fillList copies the
''' cabinet's values into listSettings, into the grid rows and into a set of cached drawing fields.
''' Entering any cell calls drawCabinet, which shows that row's help text and picks a sketch by row
''' index: drawWall, drawRoH, drawOffsetInterior or its own carcass model, each of which clears and
''' rebuilds the whole scene. Saving runs fillParameter, which reads the grid back by fixed row
''' positions into the cabinet record, sets its Z rotation from the wall number and redraws the main
''' model, while cancelling only closes the form. Grid row indexes are the contract shared by all
''' these methods, and after row 20 they sit one below the listSettings index whenever the
''' in-back-width row is left out.
''' </summary>
Public Class SettingsCabinet

    ''' <summary>
    ''' One entry per parameter, in the fixed order built by fillList: name, picture, help text and
    ''' value text. Grid rows are built from it and read back by position, so inserting or
    ''' reordering entries shifts every hard-coded row index in drawCabinet, drawRoH, fillParameter
    ''' and the key filter.
    ''' </summary>
    Public listSettings As List(Of dataSettings) = New List(Of dataSettings)
    ''' <summary>
    ''' Sized by fillList to one slot per listSettings entry, but filled only for entries with a
    ''' visible name, so slots follow grid order there. drawCabinet and drawRoH later overwrite
    ''' single slots by matching the row name.
    ''' </summary>
    Dim valListOfSettings() As Object

    'Array Drawing
    Dim maxRows, minCabinetRow As Integer
    ''' <summary>
    ''' Wall the cabinet stands against, 0, 1 or 2. drawWall reads it from grid row 0 when the grid
    ''' is complete and otherwise keeps the value fillList copied from the cabinet record.
    ''' </summary>
    Dim wallID As Integer

    ''' <summary>
    ''' Copies of the cabinet's size taken in fillList. The preview sketches below use fixed
    ''' dimensions (500 wide, 500 deep, 1000 high) rather than these values.
    ''' </summary>
    Dim cabDistX, cabDistZ, cabDistY, cabWidth, cabHeight, cabDepth As Double
    ''' <summary>
    ''' Front and back overhangs per panel. fillList loads each one separately from the record, but
    ''' drawCabinet refills all four front values from grid row 9 and all four back values from grid
    ''' row 10, so after the first cell entry the panels share them.
    ''' </summary>
    Dim overlapTopFront, overlapTopBack As Double
    Dim overlapBottomFront, overlapBottomBack As Double
    Dim overlapLeftFront, overlapLeftBack As Double
    Dim overlapRightFront, overlapRightBack As Double

    ''' <summary>
    ''' Corner overhangs, declared Integer. Assigning a Val result rounds to the nearest whole
    ''' number, with halves going to the even neighbour, so a grid value of 2.5 is drawn as 2 and
    ''' 3.5 as 4.
    ''' </summary>
    Dim overlapTopLeft, overlapTopRight As Integer
    Dim overlapBottomLeft, overlapBottomRight As Integer
    ''' <summary>
    ''' Corner joint codes read by the carcass sketch: 1 lets the side run past the top or bottom, 2
    ''' lets the top or bottom run over the side, and 3 draws a diagonal mitre. Any other value
    ''' leaves both boxes as created.
    ''' </summary>
    Dim detailTopLeft, detailTopRight As Integer
    Dim detailBottomLeft, detailBottomRight As Integer
    ''' <summary>
    ''' Plinth type code 0 to 4 and plinth height, used by the plinth branches of drawCabinet.
    ''' </summary>
    Dim detailPlinth As Integer
    Dim detailPlinthHeight As Integer

    ''' <summary>
    ''' Applies the display choices from the INI file before the form is shown. The viewport control
    ''' is only created later in OnLoad, so these flags are already set when it starts.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        'Antialiasing
        If INI.Lesen("Display", "Antialiasing", iniTelteDex) = "0" Then
            ' Only the exact text "0" turns antialiasing off. A missing key or any other value
            ' leaves it on.
            ViewportLayout1.AskForAntiAliasing = False
        Else
            ViewportLayout1.AskForAntiAliasing = True
        End If

        'HWAcceleration
        If INI.Lesen("Display", "HWAcceleration", iniTelteDex) = "0" Then
            ' Same rule as antialiasing: only "0" disables hardware acceleration.
            ViewportLayout1.AskForHardwareAcceleration = False
        Else
            ViewportLayout1.AskForHardwareAcceleration = True
        End If

        ' Here the test runs the other way: only "1" selects Direct3D, and anything else,
        ' including a missing key, falls back to OpenGL.
        If INI.Lesen("Display", "DirectX", iniTelteDex) = "1" Then
            ViewportLayout1.Renderer = rendererType.Direct3D
        Else
            ViewportLayout1.Renderer = rendererType.OpenGL
        End If

        ViewportLayout1.Unlock("YOUR-EYESHOT-LICENSE-KEY")

    End Sub

    ''' <summary>
    ''' Prepares the viewport and the captions, then hands over to the base class. MyBase.OnLoad
    ''' raises the Load event, so Settings_Load and with it fillList run only after everything here
    ''' is in place.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim pathTexture As String = texturePathName

        ' Forces the viewport's window and graphics to exist before the material, shading options
        ' and entity list below are set on it.
        ViewportLayout1.CreateControl()
        ViewportLayout1.CreateGraphics()


        ' Single wood material whose texture is loaded from texturPathAhorn1. Image.FromFile
        ' throws if that file is missing or is not an image, and the dialog then fails to load.
        Dim Mat_Holz As New Material("MatHolz", Color.FromArgb(100, 100, 100), Color.White, 1, CType(System.Drawing.Image.FromFile(TelteDex2017.texturPathAhorn1, True), Bitmap))
        Mat_Holz.Density = 8 * 1.0E-04
        ViewportLayout1.Materials.Add(Mat_Holz)

        ' No edges, realistic shadows, no reflections and no silhouettes, so the preview panels
        ' show as plain shaded boxes.
        ViewportLayout1.Shaded.ShowEdges = False
        ViewportLayout1.Shaded.ShadowMode = shadowType.Realistic
        ViewportLayout1.Rendered.PlanarReflections = False
        ViewportLayout1.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.Never
        ViewportLayout1.UseShaders = True

        ' The origin symbol and the floor grid from the designer setup are hidden, and any
        ' leftover entities are cleared before the first sketch is drawn.
        ViewportLayout1.ActiveViewport.OriginSymbol.Visible = False
        ViewportLayout1.ActiveViewport.Grid.Visible = False
        ViewportLayout1.Entities.Clear()

        'Labels
        Me.Text = useLanguage.SettingsCabinetTitleLanguage
        ' Button captions come from the active language object, overriding the German designer
        ' defaults.
        ButtonX2.Text = useLanguage.SettingVerticalAbbrechenLanguage
        ButtonX1.Text = useLanguage.SettingVerticalSichernLanguage

        'DataGridView
        If startPelraToCustomer = True Then

            ' For this customer mode the designer columns are replaced by two unnamed columns with
            ' German headers. fillList still adds rows as (name, value) pairs, so the column order
            ' must stay name first.
            DataGridView1.Columns.Clear()
            DataGridView1.Columns.Add("", "Beschreibung")
            DataGridView1.Columns.Add("", "Wert")

        End If

        ' Called last on purpose: this raises Load, and the grid is filled there only after the
        ' viewport and labels above exist.
        MyBase.OnLoad(e)

    End Sub

    ''' <summary>
    ''' Rebuilds listSettings and the grid from the active cabinet record and refreshes the cached
    ''' drawing fields. Each entry gets the label, a picture, help text joined with line breaks and
    ''' the value as text.
    ''' </summary>
    Private Sub fillList()

        ' The title shows the 1-based cabinet number and the cabinet's name; for example, active
        ' index 0 named "K1" gives "(1 - K1)" after the localized title.
        Me.Text = useLanguage.SettingsCabinetTitleLanguage & " (" & cabParameterActive + 1 & " - " & cabParameterList(cabParameterActive).cabName & ")"

        ' Cleared first, because every later index lookup assumes the list starts at the wall
        ' entry at index 0.
        listSettings.Clear()
        ' Index 0, the wall number. Its help text lists the allowed choices, and the key filter
        ' limits this row to 0, 1 or 2.
        listSettings.Add(New dataSettings(SettingsCabinetText_WandConst, My.Resources.flag_germany, SettingsCabinetText_WandHilfe0Const & vbNewLine & SettingsCabinetText_WandHilfe2Const & vbNewLine & SettingsCabinetText_WandHilfe3Const & vbNewLine & SettingsCabinetText_WandHilfe4Const, CStr(cabParameterList(cabParameterActive).cabWall)))
        listSettings.Add(New dataSettings(SettingsCabinetText_AbstLinksConst, My.Resources.flag_germany, SettingsCabinetText_AbstLinksHilfe1Const, CStr(cabParameterList(cabParameterActive).cabPosXText)))
        listSettings.Add(New dataSettings(SettingsCabinetText_AbstuntenConst, My.Resources.flag_germany, SettingsCabinetText_AbstuntenHilfe1Const, CStr(cabParameterList(cabParameterActive).cabPosZText)))
        listSettings.Add(New dataSettings(SettingsCabinetText_AbstHintenConst, My.Resources.flag_germany, SettingsCabinetText_AbstHintenHilfe1Const, CStr(cabParameterList(cabParameterActive).cabPosYText)))
        listSettings.Add(New dataSettings(SettingsCabinetText_BreiteConst, My.Resources.flag_germany, SettingsCabinetText_BreiteHilfe1Const, CStr(cabParameterList(cabParameterActive).cabParaWidthprop)))
        listSettings.Add(New dataSettings(SettingsCabinetText_HoeheConst, My.Resources.flag_germany, SettingsCabinetText_HoeheHilfe1Const, CStr(cabParameterList(cabParameterActive).cabParaHeightprop)))
        listSettings.Add(New dataSettings(SettingsCabinetText_TiefeConst, My.Resources.flag_germany, SettingsCabinetText_TiefeHilfe1Const, CStr(cabParameterList(cabParameterActive).cabParaDepthprop)))
        ' Index 7. Only the top-left joint code is shown, and it stands for all four corners:
        ' fillParameter copies a changed value to the other three, and drawCabinet draws all
        ' corners from it.
        listSettings.Add(New dataSettings(SettingsCabinetText_KonstruktionEckConst, My.Resources.flag_germany, SettingsCabinetText_KonstruktionEckHilfe0Const & vbNewLine & SettingsCabinetText_KonstruktionEckHilfe2Const & vbNewLine & SettingsCabinetText_KonstruktionEckHilfe3Const & vbNewLine & SettingsCabinetText_KonstruktionEckHilfe4Const, CStr(cabParameterList(cabParameterActive).cabDetailTopLeftprop)))
        ' Index 8, corner overhang, shown from the top-left value and spread to the other corners
        ' in the same way as index 7.
        listSettings.Add(New dataSettings(SettingsCabinetText_UeberstandEckConst, My.Resources.flag_germany, SettingsCabinetText_UeberstandEckHilfe1Const, CStr(cabParameterList(cabParameterActive).cabOverlapTopLeft)))
        ' Indexes 9 and 10, front and back overhang, shown from the top panel's values and spread
        ' to bottom and sides on save.
        listSettings.Add(New dataSettings(SettingsCabinetText_UeberstandVornConst, My.Resources.flag_germany, SettingsCabinetText_UeberstandVornHilfe1Const, CStr(cabParameterList(cabParameterActive).cabOverlapTopFront)))
        listSettings.Add(New dataSettings(SettingsCabinetText_UeberstandHintenConst, My.Resources.flag_germany, SettingsCabinetText_UeberstandHintenHilfe1Const, CStr(cabParameterList(cabParameterActive).cabOverlapTopBack)))
        ' Index 11, plinth type, restricted by the key filter to the digits 0 to 4. Index 12 holds
        ' the plinth height.
        listSettings.Add(New dataSettings(SettingsCabinetText_SockelConst, My.Resources.flag_germany, SettingsCabinetText_SockelHilfe0Const & vbNewLine & SettingsCabinetText_SockelHilfe2Const & vbNewLine & SettingsCabinetText_SockelHilfe3Const & vbNewLine & SettingsCabinetText_SockelHilfe4Const & vbNewLine & SettingsCabinetText_SockelHilfe5Const & vbNewLine & SettingsCabinetText_SockelHilfe6Const, CStr(cabParameterList(cabParameterActive).cabPlinthType)))
        listSettings.Add(New dataSettings(SettingsCabinetText_HoeheSockelConst, My.Resources.flag_germany, SettingsCabinetText_HoeheSockelHilfe1Const, CStr(cabParameterList(cabParameterActive).cabPlinthHeight)))
        listSettings.Add(New dataSettings(SettingsCabinetText_RoHDistBottomConst, My.Resources.flag_germany, SettingsCabinetText_RoHDistBottomHilfe1Const, CStr(cabParameterList(cabParameterActive).cabRowOfHolesDistBottom)))
        listSettings.Add(New dataSettings(SettingsCabinetText_RoHDistTopConst, My.Resources.flag_germany, SettingsCabinetText_RoHDistTopHilfe1Const, CStr(cabParameterList(cabParameterActive).cabRowOfHolesDistTop)))
        listSettings.Add(New dataSettings(SettingsCabinetText_RoHDistFrontConst, My.Resources.flag_germany, SettingsCabinetText_RoHDistFrontHilfe1Const, CStr(cabParameterList(cabParameterActive).cabRowOfHolesDistFront)))
        listSettings.Add(New dataSettings(SettingsCabinetText_RoHDistBackConst, My.Resources.flag_germany, SettingsCabinetText_RoHDistBackHilfe1Const, CStr(cabParameterList(cabParameterActive).cabRowOfHolesDistBack)))
        listSettings.Add(New dataSettings(SettingsCabinetText_RoHDepthConst, My.Resources.flag_germany, SettingsCabinetText_RoHDepthHilfe1Const, CStr(cabParameterList(cabParameterActive).cabRowOfHolesDepth)))
        listSettings.Add(New dataSettings(SettingsCabinetText_RoHDiameterConst, My.Resources.flag_germany, SettingsCabinetText_RoHDiameterHilfe1Const, CStr(cabParameterList(cabParameterActive).cabRowOfHolesDiameter)))
        listSettings.Add(New dataSettings(SettingsCabinetText_RoHMaxDepthConst, My.Resources.flag_germany, SettingsCabinetText_RoHMaxDepthHilfe1Const, CStr(cabParameterList(cabParameterActive).cabRowOfHolesMaxDepth)))
        listSettings.Add(New dataSettings(SettingsCabinetText_RoHPosRow3Const, My.Resources.flag_germany, SettingsCabinetText_RoHPosRow3Hilfe1Const, CStr(cabParameterList(cabParameterActive).cabRowOfHolesPosRow3)))
        ' Index 21 is always filled so the entries after it keep their positions. When
        ' checkVersionOK(202316) is False, a blank entry takes its place, and the grid loop below
        ' skips it, which leaves the grid one row short.
        If checkVersionOK(202316) Then
            listSettings.Add(New dataSettings(SettingsCabinetText_RoHInBackWidth, My.Resources.flag_germany, SettingsCabinetText_RoHInBackHilfe1Const, CStr(cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth)))
        Else
            ' Blank placeholder: empty name, help text and value. With it the grid has 25 rows
            ' instead of 26, which drawCabinet and fillParameter detect by row count.
            listSettings.Add(New dataSettings("", My.Resources.flag_germany, "", ""))

        End If
        ' When checkVersionOK(202438) is True, the two interior offsets share one cell as
        ' "interior/drawer"; for example, 20 and 30 show as "20/30". fillParameter splits that
        ' text on the slash.
        If checkVersionOK(202438) Then
            listSettings.Add(New dataSettings(SettingsAreaText_RuecksprungInnenConst, My.Resources.flag_germany, SettingsAreaText_RuecksprungInnenHilfe1Const, CStr(cabParameterList(cabParameterActive).cabOffsetInterior) & "/" & CStr(cabParameterList(cabParameterActive).cabOffsetInteriorDrawer)))
        Else
            listSettings.Add(New dataSettings(SettingsAreaText_RuecksprungInnenConst, My.Resources.flag_germany, SettingsAreaText_RuecksprungInnenHilfe1Const, CStr(cabParameterList(cabParameterActive).cabOffsetInterior)))
        End If
        listSettings.Add(New dataSettings(SettingsCabinetText_EdgeAutomaticsConst, My.Resources.flag_germany, SettingsCabinetText_EdgeAutomaticsHilfe1Const, CStr(cabParameterList(cabParameterActive).cabDetailEdgeAutomatics)))
        listSettings.Add(New dataSettings(SettingsCabinetText_OffsetPartsConst, My.Resources.flag_germany, SettingsCabinetText_OffsetPartsHilfe1Const, CStr(cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics)))
        ' The name is stored as plain text, not through CStr of a number. fillParameter reads it
        ' straight from the grid cell because the numeric pass would turn it into 0.
        listSettings.Add(New dataSettings(SettingsCabinetText_NameConst, My.Resources.flag_germany, SettingsCabinetText_NameHilfe1Const, cabParameterList(cabParameterActive).cabName))
        ' Adds index 26 only outside the customer mode and only when checkVersionOK(202316) is
        ' True. The key filter restricts this row to 0 or 1, and drawCabinet gives it its own
        ' sketch.
        If startPelraToCustomer = False Then
            If checkVersionOK(202316) Then
                listSettings.Add(New dataSettings(useLanguage.SettingsCabinetText_NoAngleOnVerticals, My.Resources.flag_germany, useLanguage.SettingsCabinetText_NoAngleOnVerticalsHilfe1, CStr(cabParameterList(cabParameterActive).cabNoAngleOnVerticals)))
            End If
        End If

        'Array Drawing
        maxRows = listSettings.Count
        ' Grid rows 0 to 3 belong to the wall sketch, and the carcass rows are addressed as
        ' minCabinetRow plus an offset, so minCabinetRow + 5 is row 9, the front overhang.
        minCabinetRow = 4
        ' Snapshot of the record for the drawing fields. drawCabinet overwrites most of them from
        ' the grid as soon as a cell is entered on a complete grid.
        wallID = cabParameterList(cabParameterActive).cabWall
        cabDistX = cabParameterList(cabParameterActive).cabParaWidthprop
        cabDistZ = cabParameterList(cabParameterActive).cabParaHeightprop
        cabDistY = cabParameterList(cabParameterActive).cabParaDepthprop
        cabWidth = cabParameterList(cabParameterActive).cabParaWidthprop
        cabHeight = cabParameterList(cabParameterActive).cabParaHeightprop
        cabDepth = cabParameterList(cabParameterActive).cabParaDepthprop
        overlapTopFront = cabParameterList(cabParameterActive).cabOverlapTopFront
        overlapTopBack = cabParameterList(cabParameterActive).cabOverlapTopBack
        overlapBottomFront = cabParameterList(cabParameterActive).cabOverlapBottomFront
        overlapBottomBack = cabParameterList(cabParameterActive).cabOverlapBottomBack
        overlapLeftFront = cabParameterList(cabParameterActive).cabOverlapLeftSideFront
        overlapLeftBack = cabParameterList(cabParameterActive).cabOverlapLeftSideBack
        overlapRightFront = cabParameterList(cabParameterActive).cabOverlapRightSideFront
        overlapRightBack = cabParameterList(cabParameterActive).cabOverlapRightSideBack
        ' All four corner codes are taken from the record here, even though the grid shows only
        ' the top-left one. Until drawCabinet refills them, the first sketch can show corners that
        ' differ.
        detailTopLeft = cabParameterList(cabParameterActive).cabDetailTopLeftprop
        detailTopRight = cabParameterList(cabParameterActive).cabDetailTopRightprop
        detailBottomLeft = cabParameterList(cabParameterActive).cabDetailBottomLeftprop
        detailBottomRight = cabParameterList(cabParameterActive).cabDetailBottomRightprop
        overlapTopLeft = cabParameterList(cabParameterActive).cabOverlapTopLeft
        overlapTopRight = cabParameterList(cabParameterActive).cabOverlapTopRight
        overlapBottomLeft = cabParameterList(cabParameterActive).cabOverlapBottomLeft
        overlapBottomRight = cabParameterList(cabParameterActive).cabOverlapBottomRight
        detailPlinth = cabParameterList(cabParameterActive).cabPlinthType
        detailPlinthHeight = cabParameterList(cabParameterActive).cabPlinthHeight

        ' Counts only visible rows, so valListOfSettings lines up with grid rows rather than with
        ' listSettings.
        Dim valCounter As Integer = 0

        ' The array is resized and cleared on every fillList call.
        ReDim valListOfSettings(listSettings.Count - 1)

        ' Guard for an empty list; the list is never empty here because it is filled just above.
        If listSettings.Count > 0 Then

            ' The rows are removed before they are re-added, so calling fillList again does not
            ' duplicate them.
            DataGridView1.Rows.Clear()

            For Each var As dataSettings In listSettings

                ' Entries with an empty name, such as the index-21 placeholder, get no grid row.
                ' Every later row therefore moves up by one.
                If var.nameSetting <> "" Then

                    ' A Nothing value shows as an empty cell instead of failing on the string
                    ' comparisons below.
                    If var.valSetting Is Nothing Then
                        DataGridView1.Rows.Add(var.nameSetting, "")
                    Else
                        ' Boolean fields arrive as "True" or "False" from CStr and are shown as 1
                        ' and 0, the same digits the key filter and fillParameter use.
                        If var.valSetting = "True" Then
                            DataGridView1.Rows.Add(var.nameSetting, "1")
                        ElseIf var.valSetting = "False" Then
                            DataGridView1.Rows.Add(var.nameSetting, "0")
                        Else
                            DataGridView1.Rows.Add(var.nameSetting, var.valSetting)
                        End If
                    End If

                    ' Overwritten on each pass, so after the loop the box holds the last visible
                    ' entry's help text until drawCabinet shows the text of the entered row.
                    RichTextBox1.Text = var.textSetting
                    valListOfSettings(valCounter) = var.valSetting
                    valCounter += 1

                End If

            Next var

        End If

    End Sub

    ''' <summary>
    ''' Copies the grid back into the active cabinet record by fixed row positions, then sets the
    ''' cabinet's rotation from its wall and redraws the main model. It runs only from the save
    ''' button, so cancelling leaves the record untouched.
    ''' </summary>
    Private Sub fillParameter()
        'DataGridView1

        ' ******  Change values in class module  ******
        For i = 0 To DataGridView1.Rows.Count - 1
            ' Val reads only as far as it can parse and accepts only a dot as decimal point, so a
            ' comma is turned into a dot first; for example, "12,5" becomes 12.5 instead of 12.
            ' Any text after the number is dropped, so "300mm" becomes 300.
            listSettings(i).valSetting = Val(Replace(DataGridView1.Item(1, i).Value, ",", ".", , , CompareMethod.Binary))
            ' Storing the Val result back as text can produce a decimal comma under a culture that
            ' uses one. This second Replace turns it back into a dot, so the later Val calls read
            ' the whole number.
            listSettings(i).valSetting = Replace(listSettings(i).valSetting, ",", ".", , , CompareMethod.Binary)
        Next

        ' Rows 0 to 6 map one to one onto wall, the three positions and the three sizes. The
        ' position fields receive the cleaned numeric text, not the text typed in the cell.
        cabParameterList(cabParameterActive).cabWall = Val(listSettings(0).valSetting)
        cabParameterList(cabParameterActive).cabPosXText = listSettings(1).valSetting
        cabParameterList(cabParameterActive).cabPosZText = listSettings(2).valSetting
        cabParameterList(cabParameterActive).cabPosYText = listSettings(3).valSetting
        cabParameterList(cabParameterActive).cabParaWidthprop = Val(listSettings(4).valSetting)
        cabParameterList(cabParameterActive).cabParaHeightprop = Val(listSettings(5).valSetting)
        cabParameterList(cabParameterActive).cabParaDepthprop = Val(listSettings(6).valSetting)

        ' The stored top-left joint code acts as the old value for all four corners. The other
        ' three corners are overwritten only when the grid value differs from it, so corners set
        ' differently elsewhere survive a save that leaves row 7 unchanged.
        If cabParameterList(cabParameterActive).cabDetailTopLeftprop <> Val(listSettings(7).valSetting) Then
            cabParameterList(cabParameterActive).cabDetailTopRightprop = Val(listSettings(7).valSetting)
        End If
        If cabParameterList(cabParameterActive).cabDetailTopLeftprop <> Val(listSettings(7).valSetting) Then
            cabParameterList(cabParameterActive).cabDetailBottomLeftprop = Val(listSettings(7).valSetting)
        End If
        If cabParameterList(cabParameterActive).cabDetailTopLeftprop <> Val(listSettings(7).valSetting) Then
            cabParameterList(cabParameterActive).cabDetailBottomRightprop = Val(listSettings(7).valSetting)
        End If
        If cabParameterList(cabParameterActive).cabDetailTopLeftprop <> Val(listSettings(7).valSetting) Then
            ' Top-left is updated last on purpose: updating it first would make the comparisons
            ' above see the new value and skip the other three corners.
            cabParameterList(cabParameterActive).cabDetailTopLeftprop = Val(listSettings(7).valSetting)
        End If

        ' Same pattern for the corner overhang in row 8. The top-left value is compared first and
        ' written last.
        If cabParameterList(cabParameterActive).cabOverlapTopLeft <> Val(listSettings(8).valSetting) Then
            cabParameterList(cabParameterActive).cabOverlapTopRight = Val(listSettings(8).valSetting)
        End If
        If cabParameterList(cabParameterActive).cabOverlapTopLeft <> Val(listSettings(8).valSetting) Then
            cabParameterList(cabParameterActive).cabOverlapBottomLeft = Val(listSettings(8).valSetting)
        End If
        If cabParameterList(cabParameterActive).cabOverlapTopLeft <> Val(listSettings(8).valSetting) Then
            cabParameterList(cabParameterActive).cabOverlapBottomRight = Val(listSettings(8).valSetting)
        End If
        If cabParameterList(cabParameterActive).cabOverlapTopLeft <> Val(listSettings(8).valSetting) Then
            cabParameterList(cabParameterActive).cabOverlapTopLeft = Val(listSettings(8).valSetting)
        End If

        ' The top front overhang in row 9 is the old value for the bottom, left and right front
        ' overhangs, and the top back overhang in row 10 plays that role for the back overhangs.
        ' Both top values are written only at the very end.
        If cabParameterList(cabParameterActive).cabOverlapTopFront <> Val(listSettings(9).valSetting) Then
            cabParameterList(cabParameterActive).cabOverlapBottomFront = Val(listSettings(9).valSetting)
        End If

        If cabParameterList(cabParameterActive).cabOverlapTopBack <> Val(listSettings(10).valSetting) Then
            cabParameterList(cabParameterActive).cabOverlapBottomBack = Val(listSettings(10).valSetting)
        End If

        If cabParameterList(cabParameterActive).cabOverlapTopFront <> Val(listSettings(9).valSetting) Then
            cabParameterList(cabParameterActive).cabOverlapLeftSideFront = Val(listSettings(9).valSetting)
        End If

        If cabParameterList(cabParameterActive).cabOverlapTopBack <> Val(listSettings(10).valSetting) Then
            cabParameterList(cabParameterActive).cabOverlapLeftSideBack = Val(listSettings(10).valSetting)
        End If

        If cabParameterList(cabParameterActive).cabOverlapTopFront <> Val(listSettings(9).valSetting) Then
            cabParameterList(cabParameterActive).cabOverlapRightSideFront = Val(listSettings(9).valSetting)
        End If

        If cabParameterList(cabParameterActive).cabOverlapTopBack <> Val(listSettings(10).valSetting) Then
            cabParameterList(cabParameterActive).cabOverlapRightSideBack = Val(listSettings(10).valSetting)
        End If

        ' Written after all the bottom and side copies above, because each of those is gated on
        ' the old top value.
        If cabParameterList(cabParameterActive).cabOverlapTopFront <> Val(listSettings(9).valSetting) Then
            cabParameterList(cabParameterActive).cabOverlapTopFront = Val(listSettings(9).valSetting)
        End If

        If cabParameterList(cabParameterActive).cabOverlapTopBack <> Val(listSettings(10).valSetting) Then
            cabParameterList(cabParameterActive).cabOverlapTopBack = Val(listSettings(10).valSetting)
        End If

        ' Rows 11 to 20 map directly onto plinth and hole-row fields, because their grid rows and
        ' list indexes always match.
        cabParameterList(cabParameterActive).cabPlinthType = Val(listSettings(11).valSetting)
        cabParameterList(cabParameterActive).cabPlinthHeight = Val(listSettings(12).valSetting)
        cabParameterList(cabParameterActive).cabRowOfHolesDistBottom = Val(listSettings(13).valSetting)
        cabParameterList(cabParameterActive).cabRowOfHolesDistTop = Val(listSettings(14).valSetting)
        cabParameterList(cabParameterActive).cabRowOfHolesDistFront = Val(listSettings(15).valSetting)
        cabParameterList(cabParameterActive).cabRowOfHolesDistBack = Val(listSettings(16).valSetting)
        cabParameterList(cabParameterActive).cabRowOfHolesDepth = Val(listSettings(17).valSetting)
        cabParameterList(cabParameterActive).cabRowOfHolesDiameter = Val(listSettings(18).valSetting)
        cabParameterList(cabParameterActive).cabRowOfHolesMaxDepth = Val(listSettings(19).valSetting)
        cabParameterList(cabParameterActive).cabRowOfHolesPosRow3 = Val(listSettings(20).valSetting)

        ' 26 or more rows means the in-back-width row exists, so the remaining fields sit at rows
        ' 21 to 25, plus row 26 if present. The Else branch handles the 25-row grid, where the
        ' same fields sit one row higher.
        If DataGridView1.Rows.Count >= 26 Then
            cabParameterList(cabParameterActive).cabRowOfHolesInBackWidth = Val(listSettings(21).valSetting)

            ' Both offsets first get the leading number of the cell, because Val stops at the
            ' slash; for example, "20/30" gives 20 for both.
            cabParameterList(cabParameterActive).cabOffsetInterior = Val(listSettings(22).valSetting)
            cabParameterList(cabParameterActive).cabOffsetInteriorDrawer = Val(listSettings(22).valSetting)
            Dim myVals As String()
            ' The raw cell text is split again because listSettings now holds only the Val result.
            ' With "20/30", myVals(1) is "30" and becomes the drawer offset, but only when
            ' checkVersionOK(202438) is True.
            myVals = Split(DataGridView1.Item(1, 22).Value, "/")
            If myVals.Length > 1 And checkVersionOK(202438) Then
                cabParameterList(cabParameterActive).cabOffsetInteriorDrawer = Val(myVals(1))
            End If


            ' Reset to False first, so only a value of exactly 1 turns edge automatics on, and 0,
            ' empty or any other number leaves it off.
            cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = False
            If Val(listSettings(23).valSetting) = 1 Then
                cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True
            End If
            cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics = Val(listSettings(24).valSetting)
            ' The name comes from the grid cell itself, since its listSettings entry was reduced
            ' to a number by the loop above.
            cabParameterList(cabParameterActive).cabName = DataGridView1.Item(1, 25).Value
            ' Row 26 exists only when fillList added the angle option. Its cell value, 0 or 1, is
            ' stored through Val.
            If DataGridView1.Rows.Count > 26 Then
                cabParameterList(cabParameterActive).cabNoAngleOnVerticals = Val(DataGridView1.Item(1, 26).Value)
            End If
        Else
            ' 25-row grid: the blank index-21 entry was skipped, so by position listSettings(21)
            ' to (24) now hold the grid's offset, edge-automatics, distance and name rows.
            cabParameterList(cabParameterActive).cabOffsetInterior = Val(listSettings(21).valSetting)
            cabParameterList(cabParameterActive).cabOffsetInteriorDrawer = Val(listSettings(21).valSetting)
            Dim myVals As String()
            myVals = Split(DataGridView1.Item(1, 21).Value, "/")
            If myVals.Length > 1 And checkVersionOK(202438) Then
                cabParameterList(cabParameterActive).cabOffsetInteriorDrawer = Val(myVals(1))
            End If


            cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = False
            If Val(listSettings(22).valSetting) = 1 Then
                cabParameterList(cabParameterActive).cabDetailEdgeAutomatics = True
            End If
            cabParameterList(cabParameterActive).cabDistanceEdgeAutomatics = Val(listSettings(23).valSetting)
            cabParameterList(cabParameterActive).cabName = DataGridView1.Item(1, 24).Value
        End If

        ' ****** Set rotation for cabinet positon *****************
        If cabParameterList(cabParameterActive).cabWall = 1 Then
            ' Wall 1 turns the cabinet by 270 degrees and wall 2 by 90. Wall 0 and any other
            ' number leave it at 0.
            cabParameterList_cabAngleZprop(270)
        ElseIf cabParameterList(cabParameterActive).cabWall = 2 Then
            cabParameterList_cabAngleZprop(90)
        Else
            cabParameterList_cabAngleZprop(0)
        End If

        ' Redraws the cabinet in the main model after the record has been fully updated.
        TelteDex2017.drawCabinetLocal(0)

    End Sub

    'DataGridView1
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged

    End Sub

    ''' <summary>
    ''' Each cell entry redraws the preview for the entered row, and the key filter calls
    ''' drawCabinet again after a committed keystroke.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        If DataGridView1(0, e.RowIndex).Value Is Nothing Then Exit Sub ' Mono enters a row before its values are set (handle creation, Rows.Add): Settings_Load enters it once filled
        drawCabinet()
    End Sub

    ''' <summary>
    ''' Handles the Load event that OnLoad raises last. The grid is filled here, and then adding,
    ''' deleting and reordering are switched off so row positions stay fixed.
    ''' </summary>
    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        fillList()
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToOrderColumns = False

        If DataGridView1.CurrentCell IsNot Nothing Then DataGridView1_CellEnter(DataGridView1, New DataGridViewCellEventArgs(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex))
    End Sub

    ''' <summary>
    ''' Closes without reading the grid, so edits are discarded and the cabinet record keeps its old
    ''' values.
    ''' </summary>
    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves before closing. fillParameter must run while the grid still holds the edited values.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click

        fillParameter()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Sketches the room with its three walls numbered 0 to 2 and marks the wall chosen in row 0 in
    ''' red. For rows 1 to 3 it adds a marker block and an arrow showing the distance being edited
    ''' and turns the camera to face it.
    ''' </summary>
    Public Sub drawWall()

        ' Takes the wall number from the grid only when the grid has as many rows as listSettings
        ' entries. Otherwise the value cached by fillList is kept.
        If DataGridView1.Rows.Count >= maxRows Then
            wallID = Val(DataGridView1.Item(1, 0).Value)
        End If
        ' Entities and labels are cleared so the wall sketch replaces whatever preview was shown
        ' before.
        ViewportLayout1.Entities.Clear()
        ViewportLayout1.ActiveViewport.Labels.Clear()

        ' Fixed sketch sizes: room 4000 by 4000, walls 100 thick, blocks 1000 long, 500 deep and
        ' 2000 high. They do not depend on the cabinet's real values.
        Dim HG As Integer = 4000
        Dim HD As Integer = 4000
        Dim breiteWand As Integer = 100
        Dim raumLinks As Integer = 1000
        Dim tiefeWand As Integer = 500
        Dim raumhoehe As Integer = 2000

        'W1
        Dim msh As Mesh
        ' Wall 1 runs along the left edge from y = -4000 to 0 and sits just left of x = 0.
        msh = Mesh.CreateBox(breiteWand, HD, 10, meshNatureType, edgeStyleType)
        msh.Translate(-breiteWand, -HD, 0)
        msh.EntityData = New partDetails(0, 0, "w1", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'W0
        msh = Mesh.CreateBox(HG, breiteWand, 10, meshNatureType, edgeStyleType)
        ' Wall 0 is the back wall along y = 0 to 100 and spans x = 0 to 4000. The zero translation
        ' leaves it in place.
        msh.Translate(0, 0, 0)
        msh.EntityData = New partDetails(0, 0, "w0", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'W2
        msh = Mesh.CreateBox(breiteWand, HD, 10, meshNatureType, edgeStyleType)
        ' Wall 2 mirrors wall 1 at x = 4000.
        msh.Translate(HG, -HD, 0)
        msh.EntityData = New partDetails(0, 0, "w2", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Boxen länge, breite, volumen

        If wallID = 0 Then

            'S1 - Fenster100mm breit,  Tiefe wand 500mm
            msh = Mesh.CreateBox(raumLinks, tiefeWand, raumhoehe, meshNatureType, edgeStyleType)
            ' For wall 0, the block against the back wall is red to mark the selected wall, and
            ' the side blocks drawn below stay aqua.
            msh.Translate(0, -tiefeWand, 0)
            msh.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.Red)


            ' Row 0 shows only the room. The marker block and arrow are drawn for the distance
            ' rows.
            If DataGridView1.CurrentCell.RowIndex > 0 Then
                ' Marker block half the size of the room block, at x = 2000, y from -500 to -250
                ' and z from 1000 to 2000, so each arrow ends on one of its faces.
                msh = Mesh.CreateBox(raumLinks / 2, tiefeWand / 2, raumhoehe / 2, meshNatureType, edgeStyleType)
                msh.Translate((raumLinks * 2), -tiefeWand, (raumhoehe / 2))
                msh.EntityData = New partDetails(0, 0, "s11", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Red)

                If DataGridView1.CurrentCell.RowIndex = 1 Then
                    ' Row 1, distance from the left: the arrow starts at x = 1000, and its 920
                    ' shaft plus 80 head reach x = 2000, the marker's left face.
                    msh = Mesh.CreateArrow(New Point3D(raumLinks, -(tiefeWand / 2), (raumhoehe / 2)),
                                      New Vector3D(1, 0, 0),
                                      50, raumLinks - 80, 80, 80,
                                      12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.SetView(viewType.Front)
                ElseIf DataGridView1.CurrentCell.RowIndex = 2 Then
                    ' Row 2, distance from the floor: from z = 0, the 920 shaft plus 80 head end
                    ' at z = 1000, the marker's underside.
                    msh = Mesh.CreateArrow(New Point3D(raumLinks * 2, -tiefeWand, 0),
                                        New Vector3D(0, 0, 1),
                                        50, (raumhoehe / 2) - 80, 80, 80,
                                        12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.SetView(viewType.Front)

                ElseIf DataGridView1.CurrentCell.RowIndex = 3 Then
                    ' Row 3, distance from the back wall: from y = 0 along -Y, the 170 shaft plus
                    ' 80 head end at y = -250, the marker's back face.
                    msh = Mesh.CreateArrow(New Point3D(raumLinks * 2, 0, (raumhoehe / 2)),
                                       New Vector3D(0, -1, 0),
                                       50, (tiefeWand / 2) - 80, 80, 80,
                                       12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.SetView(viewType.Bottom)
                End If
                ' The arrow chosen in the branch above is added in green.
                ViewportLayout1.Entities.Add(msh, 0, Color.Green)
            End If

            'S2 - Fenster100mm breit,  Tiefe wand 500mm
            msh = Mesh.CreateBox(tiefeWand, raumLinks, raumhoehe, meshNatureType, edgeStyleType)
            ' Side blocks along walls 1 and 2, both aqua because wall 0 is the selected one here.
            msh.Translate(0, -HD, 0)
            msh.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

            'S2 - Fenster100mm breit,  Tiefe wand 500mm
            msh = Mesh.CreateBox(tiefeWand, raumLinks, raumhoehe, meshNatureType, edgeStyleType)
            msh.Translate(HG - tiefeWand, -raumLinks, 0)
            msh.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        ElseIf wallID = 1 Then

            'S1 - Fenster100mm breit,  Tiefe wand 500mm
            msh = Mesh.CreateBox(raumLinks, tiefeWand, raumhoehe, meshNatureType, edgeStyleType)
            ' Wall 1 selected: the block along the left wall is drawn red, and the other two
            ' blocks are aqua.
            msh.Translate(0, -tiefeWand, 0)
            msh.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

            'S2 - Fenster100mm breit,  Tiefe wand 500mm
            msh = Mesh.CreateBox(tiefeWand, raumLinks, raumhoehe, meshNatureType, edgeStyleType)
            msh.Translate(0, -HD, 0)
            msh.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.Red)

            ' Marker block and arrows for the left wall, built like the wall 0 case but placed
            ' along the Y axis. The camera looks from the left, or from the back for the
            ' wall-distance row.
            If DataGridView1.CurrentCell.RowIndex > 0 Then
                msh = Mesh.CreateBox(tiefeWand / 2, raumLinks / 2, raumhoehe / 2, meshNatureType, edgeStyleType)
                msh.Translate(tiefeWand / 2, -roomDepth1 + (raumLinks * 2), (raumhoehe / 2))
                msh.EntityData = New partDetails(0, 0, "s11", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Red)

                If DataGridView1.CurrentCell.RowIndex = 1 Then
                    msh = Mesh.CreateArrow(New Point3D(tiefeWand / 2, -roomDepth1 + raumLinks, (raumhoehe / 2)),
                                      New Vector3D(0, 1, 0),
                                      50, raumLinks - 80, 80, 80,
                                      12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.SetView(viewType.Left)
                ElseIf DataGridView1.CurrentCell.RowIndex = 2 Then
                    msh = Mesh.CreateArrow(New Point3D(tiefeWand, -roomDepth1 + (raumLinks * 2), 0),
                                        New Vector3D(0, 0, 1),
                                        50, (raumhoehe / 2) - 80, 80, 80,
                                        12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.SetView(viewType.Left)
                ElseIf DataGridView1.CurrentCell.RowIndex = 3 Then
                    msh = Mesh.CreateArrow(New Point3D(0, -roomDepth1 + (raumLinks * 2), (raumhoehe / 2)),
                                      New Vector3D(1, 0, 0),
                                      50, (tiefeWand / 2) - 80, 80, 80,
                                      12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.SetView(viewType.Back)
                End If
                ViewportLayout1.Entities.Add(msh, 0, Color.Green)
            End If

            'S2 - Fenster100mm breit,  Tiefe wand 500mm
            msh = Mesh.CreateBox(tiefeWand, raumLinks, raumhoehe, meshNatureType, edgeStyleType)
            msh.Translate(HG - tiefeWand, -raumLinks, 0)
            msh.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        Else 'wallID = 2

            'S1 - Fenster100mm breit,  Tiefe wand 500mm
            msh = Mesh.CreateBox(raumLinks, tiefeWand, raumhoehe, meshNatureType, edgeStyleType)
            msh.Translate(0, -tiefeWand, 0)
            msh.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

            'S2 - Fenster100mm breit,  Tiefe wand 500mm
            msh = Mesh.CreateBox(tiefeWand, raumLinks, raumhoehe, meshNatureType, edgeStyleType)
            msh.Translate(0, -HD, 0)
            msh.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

            'S3 - Fenster100mm breit,  Tiefe wand 500mm
            msh = Mesh.CreateBox(tiefeWand, raumLinks, raumhoehe, meshNatureType, edgeStyleType)
            msh.Translate(HG - tiefeWand, -raumLinks, 0)
            msh.EntityData = New partDetails(0, 0, "s1", 0, 0, 0, 0, 0, 0, 0, 0)
            ' Wall 2 selected: the block along the right wall is red. Every wall number other than
            ' 0 and 1 lands in this branch.
            ViewportLayout1.Entities.Add(msh, 0, Color.Red)

            ' Marker block and arrows for the right wall. The camera faces right, or back for the
            ' wall-distance row.
            If DataGridView1.CurrentCell.RowIndex > 0 Then
                msh = Mesh.CreateBox(tiefeWand / 2, raumLinks / 2, raumhoehe / 2, meshNatureType, edgeStyleType)
                msh.Translate(roomWidth - tiefeWand, -(raumLinks * 2), (raumhoehe / 2))
                msh.EntityData = New partDetails(0, 0, "s11", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Red)


                If DataGridView1.CurrentCell.RowIndex = 1 Then
                    msh = Mesh.CreateArrow(New Point3D(roomWidth - (tiefeWand / 2), -raumLinks, (raumhoehe / 2)),
                                      New Vector3D(0, -1, 0),
                                      50, (raumLinks / 2) - 80, 80, 80,
                                      12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.SetView(viewType.Right)
                ElseIf DataGridView1.CurrentCell.RowIndex = 2 Then
                    msh = Mesh.CreateArrow(New Point3D(roomWidth - tiefeWand, -(raumLinks * 2), 0),
                                        New Vector3D(0, 0, 1),
                                        50, (raumhoehe / 2) - 80, 80, 80,
                                        12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.SetView(viewType.Right)
                ElseIf DataGridView1.CurrentCell.RowIndex = 3 Then
                    msh = Mesh.CreateArrow(New Point3D(roomWidth, -(raumLinks * 2), (raumhoehe / 2)),
                                       New Vector3D(-1, 0, 0),
                                       50, (tiefeWand / 2) - 80, 80, 80,
                                       12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.SetView(viewType.Back)
                End If
                ViewportLayout1.Entities.Add(msh, 0, Color.Green)
            End If
        End If

        ' The labels "0", "1" and "2" float 100 above the 2000-high blocks, one over each wall,
        ' matching the values accepted in row 0.
        Dim V1 As New Font("Arial", 20)
        Dim Label As devDept.Eyeshot.Labels.LeaderAndText
        Label = New devDept.Eyeshot.Labels.LeaderAndText((raumLinks / 2), -tiefeWand - 100, raumhoehe + 100, "0", V1, Control.DefaultForeColor, New Vector2D(1, 0))
        ViewportLayout1.ActiveViewport.Labels.Add(Label)

        Label = New devDept.Eyeshot.Labels.LeaderAndText(tiefeWand + 100, -HD + (raumLinks / 2), raumhoehe + 100, "1", V1, Control.DefaultForeColor, New Vector2D(1, 0))
        ViewportLayout1.ActiveViewport.Labels.Add(Label)

        Label = New devDept.Eyeshot.Labels.LeaderAndText(HG - tiefeWand - 100, -raumLinks / 2, raumhoehe + 100, "2", V1, Control.DefaultForeColor, New Vector2D(1, 0))
        ViewportLayout1.ActiveViewport.Labels.Add(Label)


        ' Row 0 gets a view from the back so all three walls and their numbers are visible. Rows 1
        ' to 3 keep the view set in their branch.
        If DataGridView1.CurrentCell.RowIndex = 0 Or DataGridView1.CurrentCell.RowIndex >= minCabinetRow Then
            ViewportLayout1.SetView(viewType.Back)
        End If

        ' Zoom-fit, regenerate and repaint so the new entities appear. The second ZoomFit after
        ' the refresh fits again once the scene has been drawn.
        ViewportLayout1.ZoomFit()
        ViewportLayout1.Entities.Regen()
        ViewportLayout1.Invalidate()
        ViewportLayout1.Refresh()

        ViewportLayout1.ZoomFit()

    End Sub

    ''' <summary>
    ''' Central preview routine for the current cell. It shows the row's help text and picture,
    ''' refreshes the cached drawing fields from the grid, then picks the sketch by row index: wall
    ''' rows go to drawWall, hole-row rows to drawRoH, interior-offset rows to drawOffsetInterior,
    ''' and rows 4 to 12 draw a 500 by 500 by 1000 carcass here.
    ''' </summary>
    Public Sub drawCabinet()
        ' Nothing is drawn while the grid has no current cell.
        If Not (DataGridView1.CurrentCell Is Nothing) Then

            ' Holds the grid row index, adjusted below so it can also index listSettings.
            Dim myColorValue As Integer

            'draw 3dcabinet
            '****************
            Dim partMesh As Mesh
            myColorValue = DataGridView1.CurrentCell.RowIndex

            'Changing Descriptions 04.05.2022
            If myColorValue > 20 And (DataGridView1.Rows.Count = 25) Then
                ' In a 25-row grid, grid row 21 and later belong to listSettings one index higher,
                ' because the blank index-21 entry got no row; for example, grid row 21 shows the
                ' help text of listSettings(22), the interior offset.
                myColorValue = myColorValue + 1
            End If
            ' Guards against a row beyond the list, so the help text is left unchanged instead of
            ' the lookup failing.
            If myColorValue < listSettings.Count Then

                RichTextBox1.Text = listSettings(myColorValue).textSetting

            End If
            ' Restores the grid index, because the name lookup below reads grid cells by it.
            If myColorValue > 20 And (DataGridView1.Rows.Count = 25) Then
                myColorValue = myColorValue - 1
            End If

            ' Finds the list entry whose name matches the entered row, stores that row's numeric
            ' value in valListOfSettings and shows the entry's picture.
            For i = 0 To DataGridView1.Rows.Count - 1
                If listSettings(i).nameSetting = DataGridView1.Item(0, myColorValue).Value Then
                    valListOfSettings(i) = Val(DataGridView1.Item(1, myColorValue).Value)
                    PictureBox1.Image = listSettings(i).pictureSetting
                End If
            Next

            ' ***** set variables for cabinet drawing *****************
            If DataGridView1.Rows.Count >= maxRows Then
                ' Refills the drawing fields from the grid, so the sketch follows unsaved edits:
                ' rows 9 and 10 give all front and back overhangs, row 7 all four joint codes, row
                ' 8 all corner overhangs, rows 11 and 12 the plinth. The refresh is skipped when
                ' the grid is shorter than listSettings.
                overlapTopFront = Val(DataGridView1.Item(1, minCabinetRow + 5).Value)
                overlapTopBack = Val(DataGridView1.Item(1, minCabinetRow + 6).Value)
                overlapBottomFront = Val(DataGridView1.Item(1, minCabinetRow + 5).Value)
                overlapBottomBack = Val(DataGridView1.Item(1, minCabinetRow + 6).Value)
                overlapLeftFront = Val(DataGridView1.Item(1, minCabinetRow + 5).Value)
                overlapLeftBack = Val(DataGridView1.Item(1, minCabinetRow + 6).Value)
                overlapRightFront = Val(DataGridView1.Item(1, minCabinetRow + 5).Value)
                overlapRightBack = Val(DataGridView1.Item(1, minCabinetRow + 6).Value)

                detailTopLeft = Val(DataGridView1.Item(1, minCabinetRow + 3).Value)
                detailTopRight = Val(DataGridView1.Item(1, minCabinetRow + 3).Value)
                detailBottomLeft = Val(DataGridView1.Item(1, minCabinetRow + 3).Value)
                detailBottomRight = Val(DataGridView1.Item(1, minCabinetRow + 3).Value)

                overlapTopLeft = Val(DataGridView1.Item(1, minCabinetRow + 4).Value)
                overlapTopRight = Val(DataGridView1.Item(1, minCabinetRow + 4).Value)
                overlapBottomLeft = Val(DataGridView1.Item(1, minCabinetRow + 4).Value)
                overlapBottomRight = Val(DataGridView1.Item(1, minCabinetRow + 4).Value)

                detailPlinth = Val(DataGridView1.Item(1, minCabinetRow + 7).Value)
                detailPlinthHeight = Val(DataGridView1.Item(1, minCabinetRow + 8).Value)
            End If

            ' Rows 0 to 3, wall and positions, are handed to the room sketch.
            If DataGridView1.CurrentCell.RowIndex < minCabinetRow Then
                drawWall()
            ElseIf DataGridView1.CurrentCell.RowIndex = 21 And DataGridView1.Rows.Count >= 26 Then
                ' Row 21 is the in-back-width row only in a grid of 26 or more rows, and it gets
                ' the hole-row sketch. In a 25-row grid, row 21 is the interior offset and falls
                ' through to a later branch.
                drawRoH()
            ElseIf DataGridView1.CurrentCell.RowIndex = 26 Then
                ' Row 26, the angle option: two upright panels, one with a sloped top edge and one
                ' with a straight top, seen from above.
                ViewportLayout1.Entities.Clear()
                ViewportLayout1.ActiveViewport.Labels.Clear()

                Dim msh As Mesh
                ' Vertices 5 and 6 form the upper edge at the far X side, so lowering them from
                ' 300 to 280 tilts the top across the 19 thickness of the panel.
                msh = Mesh.CreateBox(19, 500, 300, meshNatureType, edgeStyleType)
                msh.Vertices(5).Z = 280
                msh.Vertices(6).Z = 280
                msh.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                ' The second panel is already 280 high, so setting its top corners to 280 keeps
                ' the top flat for comparison.
                msh = Mesh.CreateBox(19, 500, 280, meshNatureType, edgeStyleType)
                msh.Translate(200, 0, 0)
                msh.Vertices(5).Z = 280
                msh.Vertices(6).Z = 280
                msh.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                ' The red arrow points from the first panel toward the second.
                msh = Mesh.CreateArrow(New Point3D(20, -50, 180),
                                       New Vector3D(1, 0, 0),
                                       20, 100, 30, 50,
                                       12, meshNatureType, Mesh.edgeStyleType.None)
                ViewportLayout1.Entities.Add(msh, 0, Color.Red)

                ViewportLayout1.SetView(viewType.Top)
                ViewportLayout1.ZoomFit()
                ViewportLayout1.Entities.Regen()
                ViewportLayout1.Invalidate()
                ViewportLayout1.Refresh()
            ElseIf (DataGridView1.CurrentCell.RowIndex = 212 Or DataGridView1.CurrentCell.RowIndex = 23 Or DataGridView1.CurrentCell.RowIndex = 24) And DataGridView1.Rows.Count = 26 Then
                drawOffsetInterior()
            ElseIf DataGridView1.CurrentCell.RowIndex = 21 Or DataGridView1.CurrentCell.RowIndex = 22 Or DataGridView1.CurrentCell.RowIndex = 23 Then
                ' Rows 21 to 23 that no earlier branch has claimed show the interior offset
                ' sketch.
                drawOffsetInterior()
                ' ***** Top and bottom ******
            ElseIf DataGridView1.CurrentCell.RowIndex > 12 Then
                ' The remaining rows above 12 are hole-row parameters and get the hole-row sketch.
                drawRoH()
            Else

                ' Rows 4 to 12: a carcass with two sides, a middle partition, top and bottom,
                ' shaped by the cached joint codes and overhangs. The code treats box vertices 0
                ' to 3 as the bottom face, 4 to 7 as the top face, and 0, 3, 4, 7 as the low-X
                ' edge.
                ViewportLayout1.Entities.Clear()
                ViewportLayout1.ActiveViewport.Labels.Clear()

                ' ***** left side ******
                partMesh = Mesh.CreateBox(19, 500 + overlapLeftFront + overlapLeftBack, 1000, meshNatureType, edgeStyleType)
                ' The side is lengthened by both overhangs and shifted forward by the front one,
                ' so with front 20 and back 10 it runs from y = -20 to 510 around the 0 to 500
                ' body.
                partMesh.Translate(0, -overlapLeftFront, 0)
                ' Joint 1 lets the side pass the bottom, so its foot drops below z = 0 by the
                ' corner overhang.
                If detailBottomLeft = 1 Then
                    partMesh.Vertices(0).Z = -overlapBottomLeft
                    partMesh.Vertices(1).Z = -overlapBottomLeft
                    partMesh.Vertices(2).Z = -overlapBottomLeft
                    partMesh.Vertices(3).Z = -overlapBottomLeft
                ElseIf detailBottomLeft = 2 Then
                    ' Joint 2 lets the bottom pass the side, so the side starts on top of it at z
                    ' = 19.
                    partMesh.Vertices(0).Z = 19
                    partMesh.Vertices(1).Z = 19
                    partMesh.Vertices(2).Z = 19
                    partMesh.Vertices(3).Z = 19
                ElseIf detailBottomLeft = 3 Then
                    ' Joint 3 forms the mitre: the outer bottom edge stays at floor level (0.1)
                    ' and the inner edge rises to 19, giving a 45-degree cut across the 19
                    ' thickness.
                    partMesh.Vertices(0).Z = 0.1
                    partMesh.Vertices(1).Z = 19
                    partMesh.Vertices(2).Z = 19
                    partMesh.Vertices(3).Z = 0.1
                End If

                ' Same three joints at the top: joint 1 raises the side above 1000 by the
                ' overhang, joint 2 stops it at 981 under the top, and joint 3 slopes from 999.9
                ' outside to 981 inside.
                If detailTopLeft = 1 Then
                    partMesh.Vertices(4).Z = 1000 + overlapTopLeft
                    partMesh.Vertices(5).Z = 1000 + overlapTopLeft
                    partMesh.Vertices(6).Z = 1000 + overlapTopLeft
                    partMesh.Vertices(7).Z = 1000 + overlapTopLeft
                ElseIf detailTopLeft = 2 Then
                    partMesh.Vertices(4).Z = 1000 - 19
                    partMesh.Vertices(5).Z = 1000 - 19
                    partMesh.Vertices(6).Z = 1000 - 19
                    partMesh.Vertices(7).Z = 1000 - 19
                ElseIf detailTopLeft = 3 Then
                    partMesh.Vertices(4).Z = 1000 - 0.1
                    partMesh.Vertices(5).Z = 1000 - 19
                    partMesh.Vertices(6).Z = 1000 - 19
                    partMesh.Vertices(7).Z = 1000 - 0.1
                End If

                partMesh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(partMesh, 0, Color.Aqua)

                ' ***** right side ******
                partMesh = Mesh.CreateBox(19, 500 + overlapRightFront + overlapRightBack, 1000, meshNatureType, edgeStyleType)
                ' The right side sits at x = 481, so with 19 thickness its outer face is at 500.
                partMesh.Translate(481, -overlapRightFront, 0)
                If detailBottomRight = 1 Then
                    partMesh.Vertices(0).Z = -overlapBottomRight
                    partMesh.Vertices(1).Z = -overlapBottomRight
                    partMesh.Vertices(2).Z = -overlapBottomRight
                    partMesh.Vertices(3).Z = -overlapBottomRight
                ElseIf detailBottomRight = 2 Then
                    partMesh.Vertices(0).Z = 19
                    partMesh.Vertices(1).Z = 19
                    partMesh.Vertices(2).Z = 19
                    partMesh.Vertices(3).Z = 19
                ElseIf detailBottomRight = 3 Then
                    ' The mitre is mirrored: the right side's outer face is its high-X edge, so
                    ' vertices 1 and 2 stay low and 0 and 3 rise to 19.
                    partMesh.Vertices(1).Z = 0.1
                    partMesh.Vertices(0).Z = 19
                    partMesh.Vertices(3).Z = 19
                    partMesh.Vertices(2).Z = 0.1
                End If

                If detailTopRight = 1 Then
                    ' Top-right joints as on the left side, with the mitre mirrored through
                    ' vertices 5 and 6.
                    partMesh.Vertices(4).Z = 1000 + overlapTopRight
                    partMesh.Vertices(5).Z = 1000 + overlapTopRight
                    partMesh.Vertices(6).Z = 1000 + overlapTopRight
                    partMesh.Vertices(7).Z = 1000 + overlapTopRight
                ElseIf detailTopRight = 2 Then
                    partMesh.Vertices(4).Z = 1000 - 19
                    partMesh.Vertices(5).Z = 1000 - 19
                    partMesh.Vertices(6).Z = 1000 - 19
                    partMesh.Vertices(7).Z = 1000 - 19
                ElseIf detailTopRight = 3 Then
                    partMesh.Vertices(5).Z = 1000 - 0.1
                    partMesh.Vertices(4).Z = 1000 - 19
                    partMesh.Vertices(7).Z = 1000 - 19
                    partMesh.Vertices(6).Z = 1000 - 0.1
                End If

                partMesh.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(partMesh, 0, Color.Aqua)

                ' ***** middle ******
                partMesh = Mesh.CreateBox(19 + 221.5, 500, 962, meshNatureType, edgeStyleType)
                ' The box is stretched to 240.5 wide and lifted to sit between bottom and top (z
                ' 19 to 981). The vertex edits below then cut it to a 19-thick partition centred
                ' at x = 250, from 240.5 to 259.5.
                partMesh.Translate(0, 0, 19)
                partMesh.Vertices(4).X = 240.5
                partMesh.Vertices(0).X = 240.5
                partMesh.Vertices(3).X = 240.5
                partMesh.Vertices(7).X = 240.5
                partMesh.Vertices(1).X = 259.5
                partMesh.Vertices(2).X = 259.5
                partMesh.Vertices(5).X = 259.5
                partMesh.Vertices(6).X = 259.5
                partMesh.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(partMesh, 0, Color.Aqua)

                ' ********** Top **********************
                partMesh = Mesh.CreateBox(462, 500 + overlapTopFront + overlapTopBack, 19, meshNatureType, edgeStyleType)
                ' The top spans x 19 to 481 between the sides, sits at z 981 to 1000 and is
                ' shifted forward by the front overhang like the sides.
                partMesh.Translate(19, -overlapTopFront, 1000 - 19)

                If detailTopLeft = 1 Then
                    ' Joint 1: the top stays between the sides, so its left edge is fixed at x =
                    ' 19.
                    partMesh.Vertices(4).X = 19
                    partMesh.Vertices(0).X = 19
                    partMesh.Vertices(3).X = 19
                    partMesh.Vertices(7).X = 19
                ElseIf detailTopLeft = 2 Then
                    ' Joint 2: the top covers the side and reaches past its outer face by the
                    ' corner overhang; with overhang 5 its left edge is at x = -5.
                    partMesh.Vertices(4).X = 0 - overlapTopLeft
                    partMesh.Vertices(0).X = 0 - overlapTopLeft
                    partMesh.Vertices(3).X = 0 - overlapTopLeft
                    partMesh.Vertices(7).X = 0 - overlapTopLeft
                ElseIf detailTopLeft = 3 Then
                    ' Joint 3: a mitre, 0.1 at the upper outer edge and 19 at the lower inner
                    ' edge, matching the sloped top of the side.
                    partMesh.Vertices(4).X = 0.1
                    partMesh.Vertices(0).X = 19
                    partMesh.Vertices(3).X = 19
                    partMesh.Vertices(7).X = 0.1
                End If

                If detailTopRight = 1 Then
                    ' Right end of the top: 481 between the sides, 500 plus the overhang when
                    ' covering, or a mitre reaching 499.9 at the upper edge.
                    partMesh.Vertices(1).X = 481
                    partMesh.Vertices(2).X = 481
                    partMesh.Vertices(5).X = 481
                    partMesh.Vertices(6).X = 481
                ElseIf detailTopRight = 2 Then
                    partMesh.Vertices(1).X = 500 + overlapTopRight
                    partMesh.Vertices(2).X = 500 + overlapTopRight
                    partMesh.Vertices(5).X = 500 + overlapTopRight
                    partMesh.Vertices(6).X = 500 + overlapTopRight
                ElseIf detailTopRight = 3 Then
                    partMesh.Vertices(1).X = 481
                    partMesh.Vertices(2).X = 481
                    partMesh.Vertices(5).X = 500 - 0.1
                    partMesh.Vertices(6).X = 500 - 0.1
                End If
                partMesh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(partMesh, 0, Color.Aqua)

                ' ********** bottom **********************
                partMesh = Mesh.CreateBox(462, 500 + overlapBottomFront + overlapBottomBack, 19, meshNatureType, edgeStyleType)
                ' The bottom uses the same joint rules as the top, sitting at z 0 to 19 with its
                ' mitre edges flipped vertically.
                partMesh.Translate(19, -overlapBottomFront, 0)

                If detailBottomLeft = 1 Then
                    partMesh.Vertices(0).X = 19
                    partMesh.Vertices(3).X = 19
                    partMesh.Vertices(4).X = 19
                    partMesh.Vertices(7).X = 19
                ElseIf detailBottomLeft = 2 Then
                    partMesh.Vertices(0).X = 0 - overlapBottomLeft
                    partMesh.Vertices(3).X = 0 - overlapBottomLeft
                    partMesh.Vertices(4).X = 0 - overlapBottomLeft
                    partMesh.Vertices(7).X = 0 - overlapBottomLeft
                ElseIf detailBottomLeft = 3 Then
                    partMesh.Vertices(0).X = 0.1
                    partMesh.Vertices(3).X = 0.1
                    partMesh.Vertices(4).X = 19
                    partMesh.Vertices(7).X = 19
                End If

                If detailBottomRight = 1 Then
                    partMesh.Vertices(1).X = 481
                    partMesh.Vertices(2).X = 481
                    partMesh.Vertices(5).X = 481
                    partMesh.Vertices(6).X = 481
                ElseIf detailBottomRight = 2 Then
                    partMesh.Vertices(1).X = 500 + overlapBottomRight
                    partMesh.Vertices(2).X = 500 + overlapBottomRight
                    partMesh.Vertices(5).X = 500 + overlapBottomRight
                    partMesh.Vertices(6).X = 500 + overlapBottomRight
                ElseIf detailBottomRight = 3 Then
                    partMesh.Vertices(1).X = 500 - 0.1
                    partMesh.Vertices(2).X = 500 - 0.1
                    partMesh.Vertices(5).X = 481
                    partMesh.Vertices(6).X = 481
                End If

                partMesh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(partMesh, 0, Color.Aqua)

                ' ********** Pfeile breite / hoehe / tiefe ******************************************************************************************************
                If DataGridView1.CurrentCell.RowIndex = minCabinetRow Then
                    ' Row 4, width: two arrows start at the middle and point out to the left and
                    ' right in front of the carcass.
                    partMesh = Mesh.CreateArrow(New Point3D(280, -50, 10), New Vector3D(1, 0, 0), 20, 170, 30, 50, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(220, -50, 10), New Vector3D(-1, 0, 0), 20, 170, 30, 50, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    ViewportLayout1.SetView(viewType.Back)
                ElseIf DataGridView1.CurrentCell.RowIndex = minCabinetRow + 1 Then
                    ' Row 5, height: two vertical arrows beside the carcass point up and down from
                    ' mid-height.
                    partMesh = Mesh.CreateArrow(New Point3D(550, 10, 470), New Vector3D(0, 0, -1), 20, 420, 30, 50, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(550, 10, 520), New Vector3D(0, 0, 1), 20, 420, 30, 50, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    ViewportLayout1.SetView(viewType.Left)
                ElseIf DataGridView1.CurrentCell.RowIndex = minCabinetRow + 2 Then
                    ' Row 6, depth: two arrows on top of the carcass point toward the front and
                    ' the back.
                    partMesh = Mesh.CreateArrow(New Point3D(550, 280, 1000), New Vector3D(0, 1, 0), 20, 170, 30, 50, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(550, 220, 1000), New Vector3D(0, -1, 0), 20, 170, 30, 50, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    ViewportLayout1.SetView(viewType.Back)
                ElseIf DataGridView1.CurrentCell.RowIndex = minCabinetRow + 3 Then
                    ' Row 7, joint type: translucent red bars over the four corner edges mark
                    ' where the joint applies.
                    partMesh = Mesh.CreateBox(50, 530, 50)
                    partMesh.Translate(New Vector3D(-15, -15, -15))
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.FromArgb(100, 255, 0, 0))
                    partMesh = Mesh.CreateBox(50, 530, 50)
                    partMesh.Translate(New Vector3D(470, -15, -15))
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.FromArgb(100, 255, 0, 0))
                    partMesh = Mesh.CreateBox(50, 530, 50)
                    partMesh.Translate(New Vector3D(470, -15, 970))
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.FromArgb(100, 255, 0, 0))
                    partMesh = Mesh.CreateBox(50, 530, 50)
                    partMesh.Translate(New Vector3D(-15, -15, 970))
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.FromArgb(100, 255, 0, 0))
                    ViewportLayout1.SetView(viewType.Back)
                ElseIf DataGridView1.CurrentCell.RowIndex = minCabinetRow + 4 And detailBottomLeft = 1 Then
                    ' Row 8 with side-over joints: vertical arrows at each side's top and foot
                    ' show the overhang past the top and bottom.
                    partMesh = Mesh.CreateArrow(New Point3D(10, 250, 1000), New Vector3D(0, 0, 1), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(10, 250, 0), New Vector3D(0, 0, -1), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(490, 250, 1000), New Vector3D(0, 0, 1), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(490, 250, 0), New Vector3D(0, 0, -1), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    ViewportLayout1.SetView(viewType.Back)
                ElseIf DataGridView1.CurrentCell.RowIndex = minCabinetRow + 4 And detailBottomLeft = 2 Then
                    ' Row 8 with joint 2: horizontal arrows point outward at top and bottom level,
                    ' showing the top and bottom reaching past the sides. For joint 3 or other
                    ' codes no arrows are drawn.
                    partMesh = Mesh.CreateArrow(New Point3D(0, 250, 1000 - 10), New Vector3D(-1, 0, 0), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(0, 250, 10), New Vector3D(-1, 0, 0), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(490 + 10, 250, 1000 - 10), New Vector3D(1, 0, 0), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(490 + 10, 250, 10), New Vector3D(1, 0, 0), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    ViewportLayout1.SetView(viewType.Back)
                ElseIf DataGridView1.CurrentCell.RowIndex = minCabinetRow + 5 Then
                    ' Row 9, front overhang: four arrows at y = 0 point forward, one on each
                    ' panel.
                    partMesh = Mesh.CreateArrow(New Point3D(10, 0, 500), New Vector3D(0, -1, 0), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(481 + 19, 0, 500), New Vector3D(0, -1, 0), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(250, 0, 1000 - 10), New Vector3D(0, -1, 0), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(250, 0, 10), New Vector3D(0, -1, 0), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    ViewportLayout1.SetView(viewType.Back)
                ElseIf DataGridView1.CurrentCell.RowIndex = minCabinetRow + 6 Then
                    ' Row 10, back overhang: four arrows at y = 500 point backward.
                    partMesh = Mesh.CreateArrow(New Point3D(10, 481 + 19, 500), New Vector3D(0, 1, 0), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(481 + 19, 481 + 19, 500), New Vector3D(0, 1, 0), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(250, 481 + 19, 1000 - 10), New Vector3D(0, 1, 0), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateArrow(New Point3D(250, 481 + 19, 10), New Vector3D(0, 1, 0), 20, 100, 30, 30, 12, meshNatureType, Mesh.edgeStyleType.None)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    ViewportLayout1.SetView(viewType.Back)
                ElseIf DataGridView1.CurrentCell.RowIndex = minCabinetRow + 7 And detailPlinth = 0 Then
                    ' Row 11 with plinth type 0 gets no plinth geometry, only the side view.
                    ViewportLayout1.SetView(viewType.Right)
                ElseIf (DataGridView1.CurrentCell.RowIndex = minCabinetRow + 7 And detailPlinth = 1) Or DataGridView1.CurrentCell.RowIndex = minCabinetRow + 8 Then
                    ' Plinth type 1, or the plinth-height row: a single front board 100 high under
                    ' the carcass.
                    partMesh = Mesh.CreateBox(460, 20, 100)
                    partMesh.Translate(20, 20, -100)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    ' Entities 0 and 1 are the left and right sides, added first in this branch.
                    ' Their bottom faces are pulled down to z = -100 so the sides reach the floor
                    ' next to the plinth, and each side is regenerated so the moved vertices take
                    ' effect.
                    ViewportLayout1.Entities(0).Vertices(0).Z = -100
                    ViewportLayout1.Entities(0).Vertices(1).Z = -100
                    ViewportLayout1.Entities(0).Vertices(2).Z = -100
                    ViewportLayout1.Entities(0).Vertices(3).Z = -100
                    ViewportLayout1.Entities(0).Regen(1)
                    ViewportLayout1.Entities(1).Vertices(0).Z = -100
                    ViewportLayout1.Entities(1).Vertices(1).Z = -100
                    ViewportLayout1.Entities(1).Vertices(2).Z = -100
                    ViewportLayout1.Entities(1).Vertices(3).Z = -100
                    ViewportLayout1.Entities(1).Regen(1)
                    ' The height row adds an upward arrow beside the plinth and a left view, while
                    ' plinth type 1 alone keeps the right view.
                    If DataGridView1.CurrentCell.RowIndex = minCabinetRow + 8 Then
                        partMesh = Mesh.CreateArrow(New Point3D(550, -50, -100), New Vector3D(0, 0, 1), 20, 80, 30, 20, 12, meshNatureType, Mesh.edgeStyleType.None)
                        ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                        ViewportLayout1.SetView(viewType.Left)
                    Else
                        ViewportLayout1.SetView(viewType.Right)
                    End If
                ElseIf DataGridView1.CurrentCell.RowIndex = minCabinetRow + 7 And detailPlinth = 2 Then
                    ' Plinth type 2: a closed frame of four 20-thick boards, 100 high, set in from
                    ' the carcass edges.
                    partMesh = Mesh.CreateBox(460, 20, 100)
                    partMesh.Translate(20, 20, -100)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateBox(420, 20, 100)
                    partMesh.Translate(40, 460, -100)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateBox(20, 460, 100)
                    partMesh.Translate(20, 40, -100)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateBox(20, 460, 100)
                    partMesh.Translate(460, 40, -100)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    ViewportLayout1.SetView(viewType.Right)
                ElseIf DataGridView1.CurrentCell.RowIndex = minCabinetRow + 7 And detailPlinth = 3 Then
                    ' Plinth type 3: four 60 by 60 legs 150 high at the corners, joined by 60 by
                    ' 60 rails along all four edges.
                    partMesh = Mesh.CreateBox(60, 60, 150)
                    partMesh.Translate(0, 0, -150)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateBox(60, 60, 150)
                    partMesh.Translate(440, 0, -150)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateBox(60, 60, 150)
                    partMesh.Translate(0, 440, -150)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateBox(60, 60, 150)
                    partMesh.Translate(440, 440, -150)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateBox(380, 60, 60)
                    partMesh.Translate(60, 0, -60)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateBox(380, 60, 60)
                    partMesh.Translate(60, 440, -60)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateBox(60, 380, 60)
                    partMesh.Translate(0, 60, -60)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    partMesh = Mesh.CreateBox(60, 380, 60)
                    partMesh.Translate(440, 60, -60)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    ViewportLayout1.SetView(viewType.Right)
                ElseIf DataGridView1.CurrentCell.RowIndex = minCabinetRow + 7 And detailPlinth = 4 Then
                    ' Plinth type 4: one flat 20-thick slab, 480 by 480, under the carcass.
                    partMesh = Mesh.CreateBox(480, 480, 20)
                    partMesh.Translate(10, 10, -20)
                    ViewportLayout1.Entities.Add(partMesh, 0, Color.Red)
                    ViewportLayout1.SetView(viewType.Right)
                Else
                    ' Rows without an arrow branch here, such as row 12 or row 8 with joint 3, get
                    ' the back view.
                    ViewportLayout1.SetView(viewType.Back)
                End If


                ' Same zoom, regenerate and repaint sequence as in the other sketches. The
                ' branches above only add entities and set the view.
                ViewportLayout1.ZoomFit()
                ViewportLayout1.Entities.Regen()
                ViewportLayout1.Invalidate()
                ViewportLayout1.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws a fixed three-compartment unit whose middle compartment has two shelves set 200 back
    ''' from the front, with an arrow marking that setback. It ignores the grid values and only
    ''' shows what the interior offset means.
    ''' </summary>
    Private Sub drawOffsetInterior()

        ViewportLayout1.Entities.Clear()
        ViewportLayout1.ActiveViewport.Labels.Clear()

        'Box linke Seite 0,0,0 -> 19,500,1000
        Dim msh As Mesh
        ' Outer sides at x = 0 and 1731, so the whole unit spans 0 to 1750.
        msh = Mesh.CreateBox(19, 500, 1000, meshNatureType, edgeStyleType)
        msh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box rechte Seite 0,0,0 -> 19,500,1000
        msh = Mesh.CreateBox(19, 500, 1000, meshNatureType, edgeStyleType)
        msh.Translate(19 + 1712, 0, 0)
        msh.EntityData = New partDetails(0, 0, "sr", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box schrank linke Seite falsch Mitte 0,0,0 -> 19+200+19,500,1000
        msh = Mesh.CreateBox(19, 500, 1000, meshNatureType, edgeStyleType)
        ' Inner partitions at x = 231 and 1500 divide it into two 212-wide outer bays and a
        ' 1250-wide middle bay from 250 to 1500.
        msh.Translate(19 + 212, 0, 0)
        msh.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box schrank rechte Seite falsch Mitte 0,0,0 -> 19+200+19,500,1000
        msh = Mesh.CreateBox(19, 500, 1000, meshNatureType, edgeStyleType)
        msh.Translate(1500, 0, 0)
        msh.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box links top 0,0,0 -> 212,500,19
        msh = Mesh.CreateBox(212, 500, 19, meshNatureType, edgeStyleType)
        ' Tops at z 981 and bottoms at z 0 close each outer bay, fitted between sides and
        ' partitions.
        msh.Translate(19, 0, 1000 - 19)
        msh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box links bottom 0,0,0 -> 212,500,19
        msh = Mesh.CreateBox(212, 500, 19, meshNatureType, edgeStyleType)
        msh.Translate(19, 0, 0)
        msh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box rechts oben 0,0,0 -> 212,500,19
        msh = Mesh.CreateBox(212, 500, 19, meshNatureType, edgeStyleType)
        msh.Translate(1500 + 19, 0, 1000 - 19)
        msh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box rechts  unten 0,0,0 -> 212,500,19
        msh = Mesh.CreateBox(212, 500, 19, meshNatureType, edgeStyleType)
        msh.Translate(1500 + 19, 0, 0)
        msh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box oben
        msh = Mesh.CreateBox(1250, 500, 19, meshNatureType, edgeStyleType)
        ' Top and bottom of the middle bay, 1250 wide, starting at x = 250.
        msh.Translate(212 + 19 + 19, 0, 1000 - 19)
        msh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box unten
        msh = Mesh.CreateBox(1250, 500, 19, meshNatureType, edgeStyleType)
        msh.Translate(212 + 19 + 19, 0, 0)
        msh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box rückwand
        msh = Mesh.CreateBox(1250, 500, 19, meshNatureType, edgeStyleType)
        ' Full-depth shelves at z = 250 and 750 for comparison with the set-back ones.
        msh.Translate(212 + 19 + 19, 0, 250)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box rückwand
        msh = Mesh.CreateBox(1250, 500, 19, meshNatureType, edgeStyleType)
        msh.Translate(212 + 19 + 19, 0, 750)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box rückwand
        msh = Mesh.CreateBox(1250, 500 - 200, 19, meshNatureType, edgeStyleType)
        ' Shelves 300 deep starting at y = 200 at z = 600 and 300, so their front edges sit 200
        ' behind the carcass front.
        msh.Translate(212 + 19 + 19, 200, 1000 - 400)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Box rückwand
        msh = Mesh.CreateBox(1250, 500 - 200, 19, meshNatureType, edgeStyleType)
        msh.Translate(212 + 19 + 19, 200, 500 - 200)
        msh.EntityData = New partDetails(0, 0, "zb", 0, 0, 0, 0, 0, 0, 0, 0)
        ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

        'Pfeil Breite
        msh = Mesh.CreateArrow(New Point3D(212 + 19 + 19 + 500, 500 - 490, (1000 / 2)),
                              New Vector3D(0, 1, 0),
                               20, 150, 30, 50,
                               12, meshNatureType, Mesh.edgeStyleType.None)
        ' The red arrow starts at x = 750, y = 10 and points along +Y with a 150 shaft and 50
        ' head, covering about the 200 setback in front of the shallow shelves.
        ViewportLayout1.Entities.Add(msh, 0, Color.Red)
        ' Isometric view so both the carcass fronts and the shelf setbacks are visible.
        ViewportLayout1.SetView(viewType.Isometric)

        ViewportLayout1.ZoomFit()
        ViewportLayout1.Entities.Regen()
        ViewportLayout1.Invalidate()
        ViewportLayout1.Refresh()

    End Sub

    ''' <summary>
    ''' Sketches a 250-wide compartment with its hole rows drilled into the left side and adds an
    ''' arrow or extra holes for the selected hole-row parameter. It repeats drawCabinet's name
    ''' lookup so the picture and value still update when it is called directly.
    ''' </summary>
    Public Sub drawRoH()

        If Not (DataGridView1.CurrentCell Is Nothing) Then

            'draw 3dcabinet
            '****************
            Dim msh As Mesh
            Dim myColorValue As Integer

            ' Matches the entered row's name against every list entry, not only against the grid's
            ' rows.
            myColorValue = DataGridView1.CurrentCell.RowIndex
            For i = 0 To listSettings.Count - 1
                If listSettings(i).nameSetting = DataGridView1.Item(0, myColorValue).Value Then
                    valListOfSettings(i) = Val(DataGridView1.Item(1, myColorValue).Value)
                    PictureBox1.Image = listSettings(i).pictureSetting
                End If
            Next
            ' The compartment replaces the previous scene completely.
            ViewportLayout1.Entities.Clear()
            ViewportLayout1.ActiveViewport.Labels.Clear()

            ' ***** left side ******
            msh = Mesh.CreateBox(19, 500, 500, meshNatureType, edgeStyleType)
            ' Left side 0 to 19, middle partition 231 to 250, top and bottom 212 wide between
            ' them, all 500 deep and 500 high. They are drawn translucent red so the holes stay
            ' visible.
            msh.EntityData = New partDetails(0, 0, "sl", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.FromArgb(50, 255, 0, 0))

            ' ***** middle ******
            msh = Mesh.CreateBox(19, 500, 500, meshNatureType, edgeStyleType)
            msh.Translate(231, 0, 0)
            msh.EntityData = New partDetails(0, 0, "ms", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.FromArgb(50, 255, 0, 0))

            ' ********** Top **********************
            msh = Mesh.CreateBox(212, 500, 19, meshNatureType, edgeStyleType)
            msh.Translate(19, 0, 500 - 19)
            msh.EntityData = New partDetails(0, 0, "top", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.FromArgb(50, 255, 0, 0))

            ' ********** bottom **********************
            msh = Mesh.CreateBox(212, 500, 19, meshNatureType, edgeStyleType)
            msh.Translate(19, 0, 0)
            msh.EntityData = New partDetails(0, 0, "bottom", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(msh, 0, Color.FromArgb(50, 255, 0, 0))

            ' **** Footnaehrungen links *******************************************************
            Dim hole As Mesh
            ' Each hole is a cylinder of radius 4 and length 13. The quarter turn about Y lays it
            ' along X, and placed at x = 6 it ends at x = 19, so it is drilled 13 deep from the
            ' inner face of the left side.
            hole = Mesh.CreateCylinder(4, 13, 8)
            hole.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
            ' The front row sits at y = 37, 19 plus 18 from the front edge, starting at z = 80.
            hole.Translate(6, 19 + 18, 80)
            hole.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(hole, 0, Color.Aqua)

            hole = Mesh.CreateCylinder(4, 13, 8)
            hole.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
            ' Holes follow each other at 32 spacing: z = 80, 112, 144, 176.
            hole.Translate(6, 19 + 18, 80 + 32)
            hole.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(hole, 0, Color.Aqua)

            hole = Mesh.CreateCylinder(4, 13, 8)
            hole.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
            hole.Translate(6, 19 + 18, 80 + 32 + 32)
            hole.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(hole, 0, Color.Aqua)

            hole = Mesh.CreateCylinder(4, 13, 8)
            hole.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
            hole.Translate(6, 19 + 18, 80 + 32 + 32 + 32)
            hole.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(hole, 0, Color.Aqua)

            ' **** Footnaehrungen rechts links  *******************************************************
            hole = Mesh.CreateCylinder(4, 13, 8)
            hole.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
            ' The back row matches the front row at y = 450, 50 from the back edge.
            hole.Translate(6, 500 - 50, 80)
            hole.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(hole, 0, Color.Aqua)

            hole = Mesh.CreateCylinder(4, 13, 8)
            hole.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
            hole.Translate(6, 500 - 50, 80 + 32)
            hole.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(hole, 0, Color.Aqua)

            hole = Mesh.CreateCylinder(4, 13, 8)
            hole.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
            hole.Translate(6, 500 - 50, 80 + 32 + 32)
            hole.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(hole, 0, Color.Aqua)

            hole = Mesh.CreateCylinder(4, 13, 8)
            hole.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
            hole.Translate(6, 500 - 50, 80 + 32 + 32 + 32)
            hole.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
            ViewportLayout1.Entities.Add(hole, 0, Color.Aqua)

            '**********************************************************************************************************************************************
            ' Pfeile tiefekoordinaten zentriert  ********** 

            If DataGridView1.CurrentCell.RowIndex = 13 Then
                ' Row 13, distance from the bottom: an arrow just above the bottom panel at the
                ' front row.
                msh = Mesh.CreateArrow(10, 500 / 10, 15, 20, 8, meshNatureType, Mesh.edgeStyleType.None)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, -1, 0))
                msh.Translate(0, 19 + 18, 19)
                msh.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Red)
            ElseIf DataGridView1.CurrentCell.RowIndex = 14 Then
                ' Row 14, distance from the top: the arrow is turned the other way and sits under
                ' the top panel.
                msh = Mesh.CreateArrow(10, 500 / 10, 15, 20, 8, meshNatureType, Mesh.edgeStyleType.None)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(0, 19 + 18, 500 - 19)
                msh.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Red)

            ElseIf DataGridView1.CurrentCell.RowIndex = 15 Then
                ' Row 15, distance from the front: the arrow stands in front of the carcass at y =
                ' -30.
                msh = Mesh.CreateArrow(10, 500 / 10, 15, 20, 8, meshNatureType, Mesh.edgeStyleType.None)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 0, 1))
                msh.Translate(0, -30, 100)
                msh.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Red)
            ElseIf DataGridView1.CurrentCell.RowIndex = 16 Then
                ' Row 16, distance from the back: the arrow stands behind the carcass at y = 520.
                ' Rows 17 and 18, hole depth and diameter, get no arrow and show only the holes.
                msh = Mesh.CreateArrow(10, 500 / 10, 15, 20, 8, meshNatureType, Mesh.edgeStyleType.None)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 0, -1))
                msh.Translate(0, 520, 100)
                msh.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Red)

            ElseIf DataGridView1.CurrentCell.RowIndex = 19 Then
                ' Row 19, maximum depth: two arrows at y = 330 and 170 are turned opposite ways
                ' about Z, framing the middle of the depth.
                msh = Mesh.CreateArrow(10, 150, 15, 20, 8, meshNatureType, Mesh.edgeStyleType.None)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 0, 1))
                msh.Translate(0, 330, 100)
                msh.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Red)
                msh = Mesh.CreateArrow(10, 150, 15, 20, 8, meshNatureType, Mesh.edgeStyleType.None)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 0, -1))
                msh.Translate(0, 170, 100)
                msh.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Red)
                ' **** Mitte Nr. 20-23 ***************************************************************
            ElseIf DataGridView1.CurrentCell.RowIndex = 20 Then
                ' Row 20, third row position: four more holes at y = 250, mid-depth, plus an arrow
                ' from the front edge up to them.
                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(6, 250, 80)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(6, 250, 80 + 32)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(6, 250, 80 + 32 + 32)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(6, 250, 80 + 32 + 32 + 32)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateArrow(10, 500 / 2, 15, 20, 8, meshNatureType, Mesh.edgeStyleType.None)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 0, 1))
                msh.Translate(0, 0, 100)
                msh.EntityData = New partDetails(0, 0, "a", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Red)

            ElseIf DataGridView1.CurrentCell.RowIndex = 21 Then

                ' Row 21, holes in the back: the second quarter turn about Z swings the cylinders
                ' from X to Y, and they are placed at the rear edge y = 500 and x = 125.
                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 0, 1))
                msh.Translate(125, 500, 80)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 0, 1))
                msh.Translate(125, 500, 80 + 32)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 0, 1))
                msh.Translate(125, 500, 80 + 32 + 32)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 0, 1))
                msh.Translate(125, 500, 80 + 32 + 32 + 32)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                ' Vier Halterungen
                msh = Mesh.CreateCylinder(4, 13, 8)
                ' The same row adds holders at x = 230 in front of the partition, at the front and
                ' back row depths.
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(230, 19 + 18, 80)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(230, 19 + 18, 80 + 32)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(230, 19 + 18, 80 + 32 + 32)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(230, 19 + 18, 80 + 32 + 32 + 32)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                ' Vier Halterungen
                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(230, 500 - 50, 80)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(230, 500 - 50, 80 + 32)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(230, 500 - 50, 80 + 32 + 32)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

                msh = Mesh.CreateCylinder(4, 13, 8)
                msh.Rotate(System.Math.PI / 2, New Vector3D(0, 1, 0))
                msh.Translate(230, 500 - 50, 80 + 32 + 32 + 32)
                msh.EntityData = New partDetails(0, 0, "lr", 0, 0, 0, 0, 0, 0, 0, 0)
                ViewportLayout1.Entities.Add(msh, 0, Color.Aqua)

            End If
            '**********************************************************************************************************************************************

            ViewportLayout1.SetView(viewType.Isometric)

            ' Zoom, regenerate and repaint so the new scene appears at once.
            ViewportLayout1.ZoomFit()
            ViewportLayout1.Entities.Regen()
            ViewportLayout1.Invalidate()
            ViewportLayout1.Refresh()

        End If
    End Sub

    ''' <summary>
    ''' Hidden in the designer. It switches between the picture box and the 3D viewport, which fill
    ''' the same panel, and its caption names the view it switches to next.
    ''' </summary>
    Private Sub ButtonX3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX3.Click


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
    ''' Attaches the digit filter to the text box used for editing whenever a cell of the value
    ''' column enters edit mode. Name-column cells try to detach it, and errors from that are
    ''' ignored.
    ''' </summary>
    Private Sub DataGridView1_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing

        If DataGridView1.CurrentCell.ColumnIndex = 1 Then
            'abfangen
            AddHandler CType(e.Control, DataGridViewTextBoxEditingControl).KeyPress, AddressOf txtmontant_keypress
        Else
            Try
                RemoveHandler txtmontant.KeyPress, AddressOf txtmontant_keypress
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Edit control field wired to the key filter through WithEvents. The handler is also attached
    ''' directly to each editing text box above.
    ''' </summary>
    Private WithEvents txtmontant As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' Restricts coded rows to a single allowed digit and commits it at once: wall (row 0) to 0–2,
    ''' angle option (row 26) to 0–1, joint type (row 7) to 1–3, or 1–4 when checkVersionOK(202316)
    ''' is True, and plinth type (row 11) to 0–4. Other rows accept any typing.
    ''' </summary>
    Private Sub txtmontant_keypress(sender As Object, e As KeyPressEventArgs) Handles txtmontant.KeyPress
        Dim myRange As String = ""

        If DataGridView1.CurrentCell.RowIndex = 0 Then
            myRange = "012"
        ElseIf DataGridView1.CurrentCell.RowIndex = 26 Then
            myRange = "01"
        ElseIf DataGridView1.CurrentCell.RowIndex = 7 Then
            myRange = "123"
            If checkVersionOK(202316) Then
                myRange = "1234"
            End If
        ElseIf DataGridView1.CurrentCell.RowIndex = 11 Then
            myRange = "01234"
        End If


        ' Rows without a code list return here, so sizes, distances and the name are typed freely.
        If Not (DataGridView1.CurrentCell.RowIndex = 0 Or
           DataGridView1.CurrentCell.RowIndex = 7 Or
           DataGridView1.CurrentCell.RowIndex = 11 Or
           DataGridView1.CurrentCell.RowIndex = 26) Then

            Exit Sub

        End If

        ' Any key outside the allowed digits is cancelled, including backspace and a second
        ' character.
        If InStr(myRange, e.KeyChar) = 0 Then
            e.KeyChar = ""
            Exit Sub
        End If

        ' An allowed digit replaces the whole cell value, ends editing and redraws the preview, so
        ' one keystroke is a complete edit. Typing the digit already shown only ends editing,
        ' without a redraw.
        If DataGridView1.CurrentCell.Value <> e.KeyChar Then
            DataGridView1.CurrentCell.Value = e.KeyChar
            DataGridView1.EndEdit()
            drawCabinet()
        Else
            DataGridView1.EndEdit()

        End If

    End Sub

End Class
