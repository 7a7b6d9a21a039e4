' Sets up the part detail window when it loads and reads its CNC export settings into the
' controls. OnLoad prepares the 3D viewport with two textured materials and display options, fills
' the material combo boxes, and then copies many values from the "CNC" section of the iniTelteDex
' settings file into checkboxes and text boxes. Parts of the UI are shown or hidden by
' checkVersionOK, isTelteDexSerialnumber and startPelraToCustomer. If a layout file is set, its
' section tags fill two combo boxes, and checkForNewEntries appends any missing horizontal groove
' sections through addSectionToLayout and addSectionToHOP, which share the class fields fs and w.
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Geometry
Imports System.Linq
Imports System.IO
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices.Marshal
Imports devDept.Serialization
Imports System.Drawing.Drawing2D
Imports DevComponents.DotNetBar
Imports devDept.Eyeshot.Entities
Imports DevComponents.DotNetBar.SuperGrid

Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' old3D is never changed in this method, so the version check further down that is joined
        ' to it with Or always passes.
        Dim old3D As Boolean = True
        ' formLoading stays True through all of the setup, including MyBase.OnLoad. It is cleared
        ' only on the last line.
        formLoading = True

        Dim tempTexturePath As String = texturePathName
        ' Forces the viewport control to be created before materials and display settings are
        ' applied to it.
        ViewportLayout1Detail.CreateControl()
        ViewportLayout1Detail.CreateGraphics()

        ' Image.FromFile throws if the texture file is missing, so OnLoad stops here and nothing
        ' after this line runs.
        Dim tempMatFurnier As New Material("MatHolz1", Color.FromArgb(100, 100, 100), Color.White, 1F, Image.FromFile(TelteDex2017.texturPathAhorn1, True))

        ' Both materials added here get the same density value before they go into the viewport's
        ' material collection.
        tempMatFurnier.Density = 0.0008
        ViewportLayout1Detail.Materials.Add(tempMatFurnier)

        Dim tempMatKante As New Material("MatKante", Color.FromArgb(255, 0, 0), Color.White, 1F, Image.FromFile(Path.Combine(TelteDex2017.texturPath, "rot.jpg"), True))


        tempMatKante.Density = 0.0008
        ViewportLayout1Detail.Materials.Add(tempMatKante)


        ' Runs after the two materials above are added to ViewportLayout1Detail.Materials.
        TelteDex2017.fillViewportMaterial(ViewportLayout1Detail, False, False)
        ViewportLayout1Detail.Shaded.ShowEdges = False
        ViewportLayout1Detail.Shaded.ShadowMode = shadowType.Realistic
        ViewportLayout1Detail.Rendered.PlanarReflections = False
        ViewportLayout1Detail.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.None
        ViewportLayout1Detail.ActiveViewport.OriginSymbol.Visible = False
        ViewportLayout1Detail.ActiveViewport.Grid.Visible = False
        ViewportLayout1Detail.UseShaders = True

        ' Clears the viewport's entities before the combo boxes are filled, so each load starts
        ' with an empty scene.
        ViewportLayout1Detail.Entities.Clear()
        fillMaterial()
        fillVeneer()
        fillSurface()
        fillEdge()
        fillMaterialSet()
        ' Only the label is set here. The same key is read again further down, where the button's
        ' tooltip is also set.
        ButtonX6.Text = INI.Lesen("CNC", "Export", iniTelteDex)
        CheckBoxItem1.Text = "Oben: " & INI.Lesen("CNC", "Export_Layout", iniTelteDex)
        CheckBoxItem2.Text = "Unten: " & INI.Lesen("CNC", "Export_Layout_Bottom", iniTelteDex)
        CheckBoxItem3.Text = "Horizontal: " & INI.Lesen("CNC", "Export_Layout_HDrill", iniTelteDex)

        'Export
        If INI.Lesen("Export", "DXF_CNC", iniTelteDex) = "2D" Then
            ButtonX9.Text = "2D DXF"
        Else
            ButtonX9.Text = "3D DXF"
        End If

        Dim hdrillInTop As String = INI.Lesen("CNC", "HDrillInTop", iniTelteDex)
        Dim hdrillInBottom As String = INI.Lesen("CNC", "HDrillInBottom", iniTelteDex)
        Dim hdrillInOwnFile As String = INI.Lesen("CNC", "HDrillInOwnFile", iniTelteDex)
        Dim groovemill As String = INI.Lesen("CNC", "GrooveMill", iniTelteDex)
        Dim groovesaw As String = INI.Lesen("CNC", "GrooveSaw", iniTelteDex)
        Dim Format As String = INI.Lesen("CNC", "Format", iniTelteDex)
        Dim PremillEdge As String = INI.Lesen("CNC", "PremillEdge", iniTelteDex)
        Dim SortMaterial As String = INI.Lesen("CNC", "SortMaterial", iniTelteDex)
        Dim RotateToX As String = INI.Lesen("CNC", "RotateToX", iniTelteDex)
        Dim ExportOnlyWithHoles As String = INI.Lesen("CNC", "ExportOnlyWithHoles", iniTelteDex)
        Dim NoSubDirectories As String = INI.Lesen("CNC", "NoSubDirectories", iniTelteDex)
        Dim FilterIdentical As String = INI.Lesen("CNC", "FilterIdentical", iniTelteDex)
        Dim CornerContourBack As String = INI.Lesen("CNC", "CornerContourBack", iniTelteDex)
        Dim IDasFilename As String = INI.Lesen("CNC", "IDasFilename", iniTelteDex)
        Dim FormatDoorFirst As String = INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)
        Dim HingeSide As String = INI.Lesen("CNC", "HingePosition", iniTelteDex)
        Dim FormatShapesOnly As String = INI.Lesen("CNC", "FormatShapesOnly", iniTelteDex)
        Dim hdrillKeepEdge As String = INI.Lesen("CNC", "HDrillKeepEdge", iniTelteDex)
        Dim CNC2NoEdges As String = INI.Lesen("CNC", "CNC2NoEdges", iniTelteDex)
        Dim FormatCutoutsOnly As String = INI.Lesen("CNC", "FormatCutoutsOnly", iniTelteDex)
        Dim AngularSawOwnFile As String = INI.Lesen("CNC", "AngularSawOwnFile", iniTelteDex)
        Dim Rotate90 As String = INI.Lesen("CNC", "Rotate90", iniTelteDex)
        Dim grooveManufacture As String = INI.Lesen("CNC", "GrooveManufacture", iniTelteDex)

        'Lesen ob Horizontalbohrungen oben oder unten gebohrt werden sollen
        If hdrillInTop = "" And hdrillInBottom = "" And hdrillInOwnFile = "" Then
            hdrillInTop = "True"
            CheckBoxX4.Checked = True
            INI.Schreiben("CNC", "HDrillInTop", "True", iniTelteDex)
        ElseIf hdrillInTop = "" Then
            hdrillInTop = "False"
            CheckBoxX4.Checked = False
        Else
            ' Relies on VB's implicit conversion of the string to Boolean, so the stored value
            ' must be "True" or "False".
            CheckBoxX4.Checked = hdrillInTop
        End If
        If hdrillInBottom = "" Then
            hdrillInBottom = "False"
            CheckBoxX8.Checked = False
        ElseIf INI.Lesen("CNC", "Nesting", iniTelteDex) = "True" And hdrillInBottom = "True" Then
            CheckBoxX17.Checked = hdrillInBottom
        Else
            CheckBoxX8.Checked = hdrillInBottom
        End If
        If hdrillInOwnFile = "" Then
            hdrillInOwnFile = "False"
            CheckBoxX9.Checked = False
        Else
            CheckBoxX9.Checked = hdrillInOwnFile
        End If
        ' Each boolean key below follows the same pattern. An empty value leaves the checkbox
        ' unchecked, and any other value is converted to Boolean for Checked.
        If groovemill = "" Then
            groovemill = "False"
            CheckBoxX6.Checked = False
        Else
            CheckBoxX6.Checked = groovemill
        End If
        If groovesaw = "" Then
            groovesaw = "False"
            CheckBoxX3.Checked = False
        Else
            CheckBoxX3.Checked = groovesaw
        End If
        ' GrooveManufacture overrides the two boxes set from GrooveSaw and GrooveMill just above.
        ' For example, "2" checks only CheckBoxX6, and an empty or unknown value clears all three
        ' boxes.
        If grooveManufacture = "1" Then
            CheckBoxX3.Checked = True
            CheckBoxX6.Checked = False
            CheckBoxX7.Checked = False
        ElseIf grooveManufacture = "2" Then
            CheckBoxX3.Checked = False
            CheckBoxX6.Checked = True
            CheckBoxX7.Checked = False
        ElseIf grooveManufacture = "3" Then
            CheckBoxX3.Checked = False
            CheckBoxX6.Checked = False
            CheckBoxX7.Checked = True
        Else
            CheckBoxX3.Checked = False
            CheckBoxX6.Checked = False
            CheckBoxX7.Checked = False
        End If
        If Format = "" Then
            Format = "False"
            CheckBoxX2.Checked = False
        Else
            CheckBoxX2.Checked = Format
        End If
        If PremillEdge = "" Then
            PremillEdge = "False"
            CheckBoxX5.Checked = False
        Else
            CheckBoxX5.Checked = PremillEdge
        End If
        If SortMaterial = "" Then
            SortMaterial = "False"
            CheckBoxX11.Checked = False
        Else
            CheckBoxX11.Checked = SortMaterial
        End If
        If RotateToX = "" Then
            RotateToX = "False"
            CheckBoxX12.Checked = False
        Else
            CheckBoxX12.Checked = RotateToX
        End If
        ' Both flags are set to True on every load, whatever the file holds. The rotate180 and
        ' rotate90 keys are kept as raw strings in the INIRotate fields.
        useRotateToX = True
        useRotate180 = True
        INIRotate180 = INI.Lesen("CNC", "rotate180", iniTelteDex)
        INIRotate90 = INI.Lesen("CNC", "rotate90", iniTelteDex)


        If ExportOnlyWithHoles = "" Then
            ExportOnlyWithHoles = "False"
            CheckBoxX13.Checked = False
        Else
            CheckBoxX13.Checked = ExportOnlyWithHoles
        End If
        If NoSubDirectories = "" Then
            NoSubDirectories = "False"
            CheckBoxX14.Checked = False
        Else
            CheckBoxX14.Checked = NoSubDirectories
        End If
        ' Only the visibility of CheckBoxX27 depends on this check. Its Checked state is still
        ' loaded from FilterIdentical just below.
        If checkVersionOK(202133) And isProVersion Then
            CheckBoxX27.Visible = True
        End If

        If FilterIdentical = "" Then
            FilterIdentical = "False"
            CheckBoxX27.Checked = False
        Else
            CheckBoxX27.Checked = FilterIdentical
        End If
        If CornerContourBack = "" Then
            CornerContourBack = "False"
            CheckBoxX15.Checked = False
        Else
            CheckBoxX15.Checked = CornerContourBack
        End If
        If IDasFilename = "" Then
            IDasFilename = "False"
            CheckBoxX16.Checked = False
        Else
            CheckBoxX16.Checked = IDasFilename
        End If
        If FormatDoorFirst = "" Then
            FormatDoorFirst = "False"
            CheckBoxX18.Checked = False
        Else
            CheckBoxX18.Checked = FormatDoorFirst
        End If
        ' Val turns the stored text into a number. "1" checks CheckBoxX20, "2" checks CheckBoxX21,
        ' and an empty string becomes 0, which clears both.
        If Val(HingeSide) = 1 Then
            CheckBoxX20.Checked = True
            CheckBoxX21.Checked = False
        ElseIf Val(HingeSide) = 2 Then
            CheckBoxX20.Checked = False
            CheckBoxX21.Checked = True
        Else
            CheckBoxX20.Checked = False
            CheckBoxX21.Checked = False
        End If
        If FormatShapesOnly = "" Then
            FormatShapesOnly = "False"
            CheckBoxX22.Checked = False
        Else
            CheckBoxX22.Checked = FormatShapesOnly
        End If
        If hdrillKeepEdge = "" Then
            hdrillKeepEdge = "False"
            CheckBoxX23.Checked = False
        Else
            CheckBoxX23.Checked = hdrillKeepEdge
        End If
        If CNC2NoEdges = "" Then
            CNC2NoEdges = "False"
            CheckBoxX24.Checked = False
        Else
            CheckBoxX24.Checked = CNC2NoEdges
        End If
        If FormatCutoutsOnly = "" Then
            FormatCutoutsOnly = "False"
            CheckBoxX25.Checked = False
        Else
            CheckBoxX25.Checked = FormatCutoutsOnly
        End If
        If AngularSawOwnFile = "" Then
            AngularSawOwnFile = "False"
            CheckBoxX26.Checked = False
        Else
            CheckBoxX26.Checked = AngularSawOwnFile
        End If
        ' Unlike the other keys, an empty Rotate90 is not replaced with "False". The box is hidden
        ' right after either way.
        If Rotate90 = "" Then
            CheckBoxX29.Checked = False
        Else
            CheckBoxX29.Checked = Rotate90
        End If
        CheckBoxX29.Visible = False
        ' These numeric and path settings are copied into the text boxes word for word, with no
        ' parsing or range check.
        TextBoxX2.Text = INI.Lesen("CNC", "AddLength", iniTelteDex)
        TextBoxX3.Text = INI.Lesen("CNC", "AddWidth", iniTelteDex)
        TextBoxX4.Text = INI.Lesen("CNC", "RouterToolNo", iniTelteDex)
        TextBoxX1.Text = INI.Lesen("CNC", "GrooveAddDepth", iniTelteDex)
        TextBoxX8.Text = INI.Lesen("CNC", "GrooveAddWidth", iniTelteDex)
        TextBoxX6.Text = INI.Lesen("CNC", "GrooveToolSaw", iniTelteDex)
        TextBoxX7.Text = INI.Lesen("CNC", "GrooveToolMill", iniTelteDex)
        TextBoxX34.Text = INI.Lesen("CNC", "GrooveToolMillPocket", iniTelteDex)
        TextBoxX5.Text = INI.Lesen("CNC", "RebateToolMill", iniTelteDex)
        TextBoxX18.Text = INI.Lesen("CNC", "Export_Path", iniTelteDex)
        TextBoxX19.Text = INI.Lesen("CNC", "JoinGrooveUpTo", iniTelteDex)
        TextBoxX20.Text = INI.Lesen("CNC", "UsePocketFromDiameter", iniTelteDex)
        TextBoxX39.Text = INI.Lesen("CNC", "drillDiameterOnCNC", iniTelteDex)
        TextBoxX21.Text = INI.Lesen("CNC", "PocketToolNo", iniTelteDex)
        ' Comes from the tc2DCAD_EXE field, not from the settings file.
        TextBoxX22.Text = tc2DCAD_EXE
        TextBoxX23.Text = INI.Lesen("CNC", "NextNumber", iniTelteDex)
        TextBoxX24.Text = INI.Lesen("CNC", "Prefix", iniTelteDex)
        TextBoxX26.Text = INI.Lesen("CNC", "DiameterSaw", iniTelteDex)
        TextBoxX27.Text = INI.Lesen("CNC", "KAMPremillMM", iniTelteDex)
        TextBoxX28.Text = INI.Lesen("CNC", "RotateToXUpToMM", iniTelteDex)
        TextBoxX29.Text = INI.Lesen("CNC", "OffsetFormatCutouts", iniTelteDex)
        TextBoxX30.Text = INI.Lesen("CNC", "OffsetGroove", iniTelteDex)
        TextBoxX31.Text = INI.Lesen("CNC", "OffsetRebate", iniTelteDex)
        TextBoxX32.Text = INI.Lesen("CNC", "TriggerDistanceGroove", iniTelteDex)
        TextBoxX33.Text = INI.Lesen("CNC", "OffsetForDiameterSaw", iniTelteDex)
        TextBoxX41.Text = INI.Lesen("CNC", "MinRouterGroove", iniTelteDex)
        TextBoxX42.Text = INI.Lesen("CNC", "MinPocketGroove", iniTelteDex)
        ' ButtonX6 gets the Export value a second time here. Its tooltip shows the Export_Layout
        ' path.
        ButtonX6.Text = INI.Lesen("CNC", "Export", iniTelteDex)
        ButtonX6.Tooltip = INI.Lesen("CNC", "Export_Layout", iniTelteDex)
        If checkVersionOK(202122) Then
            CheckBoxX3.Visible = True
            CheckBoxX6.Visible = True
            CheckBoxX7.Visible = True
            TextBoxX30.Visible = True
            LabelX36.Visible = True
            TextBoxX31.Visible = True
            LabelX37.Visible = True
            TextBoxX32.Visible = True
            LabelX38.Visible = True
            TextBoxX33.Visible = True
            LabelX39.Visible = True
        End If
        ' Because old3D is True, TextBoxX39 and its label are always shown, whatever
        ' checkVersionOK(202305) returns.
        If checkVersionOK(202305) Or old3D Then
            TextBoxX39.Visible = True
            LabelX44.Visible = True
            LabelX44.Text = useLanguage.nameDrillOnCNCLanguage
        End If
        If checkVersionOK(202533) Then
            Button1.Visible = True
        End If
        ' Keeps the export path as it was read into TextBoxX18, so later edits to the box do not
        ' change this field.
        tccncExportPath = TextBoxX18.Text
        ' The layout dialogs open in the tccnc folder OnLoad of the main window found ([Path] tcCNC).
        tccncPath = tcCNCPathName
        ' The window title and the labels below come from the active useLanguage texts.
        Me.Text = useLanguage.calcTeillanguage
        layoutFileName = INI.Lesen("CNC", "Export_Layout", iniTelteDex)
        If isTelteDexSerialnumber Then
            ' The two tabs and the layout combo boxes are filled only for isTelteDexSerialnumber.
            ' Otherwise ComboBox1 and ComboBox4 keep their designer items.
            SuperTabItem9.Visible = True
            SuperTabItem10.Visible = True
            'LayoutFile aktuell gelesen. Datei nach neue <> ersuchen
            ComboBox1.Items.Clear()
            ComboBox4.Items.Clear()
            If layoutFileName <> "" Then
                ' The path is read again from the settings file rather than taken from
                ' layoutFileName, although both come from the same key. A missing file leaves both
                ' combo boxes empty.
                If File.Exists(INI.Lesen("CNC", "Export_Layout", iniTelteDex)) Then
                    Dim swLayout As New System.IO.StreamReader(INI.Lesen("CNC", "Export_Layout", iniTelteDex), System.Text.Encoding.Default)
                    Dim strLayout As String

                    While Not swLayout.EndOfStream
                        strLayout = Trim(swLayout.ReadLine)
                        ' Each trimmed opening tag becomes one entry, with its brackets removed.
                        ' For example, "<HGrooveLeft>" is added as "HGrooveLeft", and closing tags
                        ' such as "</HGrooveLeft>" are skipped.
                        If strLayout.StartsWith("<") And Not strLayout.StartsWith("</") Then
                            ComboBox1.Items.Add(Replace(Replace(strLayout, "<", ""), ">", ""))
                            ComboBox4.Items.Add(Replace(Replace(strLayout, "<", ""), ">", ""))
                        End If
                    End While
                    swLayout.Close()
                    swLayout.Dispose()
                    swLayout = Nothing
                End If
            End If
        End If
        ' This runs after the version checks, so it also hides Button1 when checkVersionOK(202533)
        ' showed it.
        If startPelraToCustomer Then
            ButtonX5.Visible = False
            TextBoxX13.Visible = False
            Button1.Visible = False
        End If
        LabelX41.Text = useLanguage.HeaderTextTeilLaengeLanguage
        LabelX42.Text = useLanguage.HeaderTextTeilBreiteLanguage
        LabelX43.Text = useLanguage.partListHeaderAmountLanguage
        LabelX45.Text = useLanguage.ArtikelFormBeschreibungLanguage
        LabelX24.Text = useLanguage.ArtikelFormNameLanguage
        LabelX17.Text = useLanguage.ArtikelFormMaterialLanguage
        LabelX18.Text = useLanguage.ArtikelFormFurnierLanguage
        LabelX19.Text = useLanguage.ArtikelFormOberflaecheLanguage
        LabelX20.Text = useLanguage.partListHeaderEdgeFrontNameLanguage
        LabelX21.Text = useLanguage.partListHeaderEdgeBackNameLanguage
        LabelX22.Text = useLanguage.partListHeaderEdgeLeftNameLanguage
        LabelX23.Text = useLanguage.partListHeaderEdgeRightNameLanguage
        ButtonX3.Text = useLanguage.ArtikelFormSpeichernLanguage
        ' Save is disabled only when partActiveIDs is exactly ";" and startPelraTo is set.
        If partActiveIDs = ";" And startPelraTo Then
            ButtonX3.Enabled = False
        Else
            ButtonX3.Enabled = True
        End If
        ' Silhouette lines are drawn three pixels wide, and edge and wire lines one pixel. All
        ' three pens use round caps.
        PenSilho = New Pen(Color.Black, 3)
        PenEdge = New Pen(Color.Black, 1)
        PenWire = New Pen(Color.Black, 1)
        PenEdge.SetLineCap(LineCap.Round, LineCap.Round, DashCap.Round)
        PenSilho.SetLineCap(LineCap.Round, LineCap.Round, DashCap.Round)
        PenWire.SetLineCap(LineCap.Round, LineCap.Round, DashCap.Round)
        ' Runs before MyBase.OnLoad, so the layout file has been extended and the groove
        ' checkboxes disabled before the base class raises Load.
        checkForNewEntries()

        MyBase.OnLoad(e)
        formLoading = False
    End Sub

    ''' <summary>
    ''' Scans the layout file for its section tags and its extension, adds the four horizontal
    ''' groove sections if any are missing, and disables each groove option whose
    ''' findEntriesInLayout count is zero.
    ''' </summary>
    Private Sub checkForNewEntries()

        Dim layoutSectionStr As String
        ' layoutFileName is checked here, but the file opened is the path read from the settings
        ' again.
        If layoutFileName <> "" Then
            If File.Exists(INI.Lesen("CNC", "Export_Layout", iniTelteDex)) Then
                Dim swLayout As New System.IO.StreamReader(INI.Lesen("CNC", "Export_Layout", iniTelteDex), System.Text.Encoding.Default)
                Dim strLayout As String

                While Not swLayout.EndOfStream
                    strLayout = Trim(swLayout.ReadLine)
                    If strLayout.StartsWith("<") And Not strLayout.StartsWith("</") Then
                        ' Builds a semicolon-separated list of tags. It starts from Nothing, which
                        ' VB concatenates as an empty string. For example, two tags give
                        ' ";<A>;<B>".
                        layoutSectionStr = layoutSectionStr & ";" & Trim(strLayout)
                    ElseIf strLayout.ToUpper.StartsWith("EXT=") Then
                        ' Takes everything after the first "=". For example, "EXT=HOP" gives
                        ' "HOP", and the case is ignored when it is compared later.
                        layoutExtension = Mid(strLayout, InStr(1, strLayout, "=") + 1)
                    End If
                End While
                swLayout.Close()
                swLayout.Dispose()
                swLayout = Nothing
            End If
        End If
        ' The trailing ";" makes a file with no tags, or no file at all, produce ";" of length 1,
        ' so the block below is skipped.
        layoutSectionStr &= ";"
        If layoutSectionStr.Length > 1 Then
            Dim SectionListe() As String = {"<HGrooveLeft>", "<HGrooveRight>", "<HGrooveFront>", "<HGrooveBack>"}
            For index As Integer = 0 To SectionListe.Length - 1
                ' Searches for the full tag, brackets included. Missing tags are appended in the
                ' list order: Left, Right, Front, Back.
                If InStr(layoutSectionStr, SectionListe(index)) = 0 Then
                    addSectionToLayout(SectionListe(index))
                End If
            Next
            ' These checks run after the sections above are appended, so a checkbox is disabled
            ' only if its count is still zero after that.
            If findEntriesInLayout("GrooveXSaw") = 0 Then
                CheckBoxX3.Enabled = False
            End If
            If findEntriesInLayout("GrooveXMill") = 0 Then
                CheckBoxX6.Enabled = False
            End If
            If findEntriesInLayout("GrooveXPocket") = 0 Then
                CheckBoxX7.Enabled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the layout file in Append mode with the same default encoding used for reading, and
    ''' stores the stream and writer in the shared fs and w fields. Content is written only for a
    ''' "HOP" extension, but the file is opened and closed for any other extension too.
    ''' </summary>
    Private Sub addSectionToLayout(sectionStrIn As String)
        Dim layoutFileNameLoc = INI.Lesen("CNC", "Export_Layout", iniTelteDex)

        ' Each call reopens the file, so every missing section ends up after everything already in
        ' the file, one call after another.
        fs = New System.IO.FileStream(layoutFileNameLoc, IO.FileMode.Append, IO.FileAccess.Write)
        w = New System.IO.StreamWriter(fs, System.Text.Encoding.Default)
        If layoutExtension.ToUpper = "HOP" Then
            addSectionToHOP(sectionStrIn)
        End If
        w.Close()
        fs.Close()
        w.Dispose()
        fs.Dispose()
    End Sub
    ''' <summary>
    ''' Writes one tag block through the shared writer w, so it must be called only while
    ''' addSectionToLayout holds w open. The four CALL templates differ only in the KANTE argument
    ''' and the comment line, and their $...$ tokens are written to the file unchanged.
    ''' </summary>
    Private Sub addSectionToHOP(sectionStrIn As String)

        w.WriteLine("")
        w.WriteLine(sectionStrIn)
        If sectionStrIn = "<HGrooveFront>" Then
            w.WriteLine(";GrooveFront =Ebene 1")
            w.WriteLine("CALL GROOVE_H_HH ( VAL NUTSX:=$X$,NUTEX:=$X$,NUTSY:=$Y1$,NUTEY:=$Y2$,NUTTIEFE:=$NT$,NUTMITTE:=$Z$,NUTD:=$NB$,NUTOFFSET:=2,AN_AB_FAHRBEWEGUNG:=2,KANTE:=1,GL_GGL:=1,ZUSTELLUNG:=0,RADIUSKORREKTUR:=1,RES1:=0,RES2:=0)")
        ElseIf sectionStrIn = "<HGrooveBack>" Then
            w.WriteLine(";GrooveBack =Ebene 3")
            w.WriteLine("CALL GROOVE_H_HH ( VAL NUTSX:=$X$,NUTEX:=$X$,NUTSY:=$Y1$,NUTEY:=$Y2$,NUTTIEFE:=$NT$,NUTMITTE:=$Z$,NUTD:=$NB$,NUTOFFSET:=2,AN_AB_FAHRBEWEGUNG:=2,KANTE:=3,GL_GGL:=1,ZUSTELLUNG:=0,RADIUSKORREKTUR:=1,RES1:=0,RES2:=0)")
        ElseIf sectionStrIn = "<HGrooveLeft>" Then
            w.WriteLine(";GrooveLeft =Ebene 2")
            w.WriteLine("CALL GROOVE_H_HH ( VAL NUTSX:=$X$,NUTEX:=$X$,NUTSY:=$Y1$,NUTEY:=$Y2$,NUTTIEFE:=$NT$,NUTMITTE:=$Z$,NUTD:=$NB$,NUTOFFSET:=2,AN_AB_FAHRBEWEGUNG:=2,KANTE:=2,GL_GGL:=1,ZUSTELLUNG:=0,RADIUSKORREKTUR:=1,RES1:=0,RES2:=0)")
        ElseIf sectionStrIn = "<HGrooveRight>" Then
            w.WriteLine(";GrooveRight =Ebene 4")
            w.WriteLine("CALL GROOVE_H_HH ( VAL NUTSX:=$X$,NUTEX:=$X$,NUTSY:=$Y1$,NUTEY:=$Y2$,NUTTIEFE:=$NT$,NUTMITTE:=$Z$,NUTD:=$NB$,NUTOFFSET:=2,AN_AB_FAHRBEWEGUNG:=2,KANTE:=4,GL_GGL:=1,ZUSTELLUNG:=0,RADIUSKORREKTUR:=1,RES1:=0,RES2:=0)")
        End If
        ' Builds the closing tag from the opening one. Mid from position 2 drops the "<", so
        ' "<HGrooveFront>" becomes "</HGrooveFront>". An unknown tag gets only its opening and
        ' closing lines.
        w.WriteLine("</" & Mid(sectionStrIn, 2))
    End Sub
    Public Sub fillMaterialSet()
    End Sub
    ''' <summary>
    ''' Fills ComboBoxEx2 in cabPanelList order. Each panel with a negative panelID is skipped, and
    ''' each entry joins the panel's name and description with trennerDescription.
    ''' </summary>
    Public Sub fillMaterial()
        'füllt die Holzart mit Daten aus der Datenbank
        ComboBoxEx2.Items.Clear()
        For Each tempMaterial In cabPanelList
            If tempMaterial.panelID >= 0 Then
                ComboBoxEx2.Items.Add(tempMaterial.panelName & trennerDescription & tempMaterial.panelDescription)
            End If
        Next
    End Sub

End Class
