' Prepares the main 3D cabinet form before it is shown, all inside an OnLoad override. It first
' settles which INI file and which data folders to use, copying shared copies of the INI,
' material, hardware and start files into the program folder, then reads display, language and
' license settings from that INI; a failed license check ends the process. In one mode chosen by a
' flag it also clears update leftovers, may fetch new data and program archives, merges settings
' from a side INI file and rearranges many controls. A project is then loaded from the command
' line, a registry value, a crash backup or the default start file, and version gates decide which
' controls are shown. The base OnLoad, and with it the Load event, is raised only near the end,
' after which justStarting is cleared and mode-specific hiding continues.
Imports System.Globalization
Imports System.IO
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro.ColorTables
Imports devDept.Eyeshot
Imports devDept.Geometry

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'sonstige Funktionen

    Protected Overloads Overrides Sub OnLoad(ByVal e As EventArgs)

        ' strStart holds the start-file path read from the registry; siSH is the loop variable for
        ' the connection names gathered near the end.
        Dim strStart As String
        Dim siSH As cncConnections

        ' A fresh log is started on each run: the previous TCProtokoll.log in the program folder
        ' is deleted first.
        If File.Exists(Application.StartupPath & "\TCProtokoll.log") Then
            Kill(Application.StartupPath & "\TCProtokoll.log")
        End If
        ' writeLogFileYN is raised to 1 only around this first entry and the final "Ende" entry;
        ' every entry in between is written with the flag at 0, so what writeLogFile does with
        ' that flag decides whether those entries appear.
        writeLogFileYN = 1
        writeLogFile("Start")
        writeLogFileYN = 0

        'Nachrichten holen
        readMessageToAllFromURL()

        'INI im Programmordner

        tcINIPathName = Application.StartupPath
        ' The INI in the program folder can point to a shared folder. If that folder holds
        ' TelteDex20XX.ini, the file becomes iniTelteDex for every later read and write and is
        ' copied over the local file. Otherwise the program folder is used. Both conditions are
        ' read from the local INI, before the switch below.
        If Directory.Exists(INI.Lesen("Path", "INI", iniTelteDex)) And INI.Lesen("Path", "INI", iniTelteDex) <> "" Then
            ' A non-empty path to an existing folder wins. A trailing backslash is cut off so that
            ' appending "\TelteDex20XX.ini" gives no double separator; for example "S:\Cfg\"
            ' becomes "S:\Cfg".
            tcINIPathName = INI.Lesen("Path", "INI", iniTelteDex)
            If tcINIPathName.EndsWith("\") Then tcINIPathName = Strings.Mid(tcINIPathName, 1, Len(tcINIPathName) - 1)
            If Not File.Exists(tcINIPathName & "\TelteDex20XX.ini") Then
                tcINIPathName = Application.StartupPath
            Else
                ' The shared INI is made to point at its own folder before it is copied, so the
                ' local copy made next carries the same Path/INI entry and the next start takes
                ' this shared branch again.
                INI.Schreiben("Path", "INI", tcINIPathName, tcINIPathName & "\TelteDex20XX.ini")
                Try
                    File.Copy(tcINIPathName & "\TelteDex20XX.ini", Application.StartupPath & "\TelteDex20XX.ini", True)
                Catch ex As Exception
                    ' A failed copy only shows the message; iniTelteDex still switches to the
                    ' shared file below, so later reads and writes go to the shared file.
                    MsgBox(ex.Message)
                End Try
            End If
            ' When the shared folder lacks the file, tcINIPathName was reset to the program
            ' folder, so iniTelteDex becomes TelteDex20XX.ini in the program folder.
            iniTelteDex = tcINIPathName & "\TelteDex20XX.ini"
        End If

        writeLogFile("INI fertig")
        ' The drawing below reads the ini* values (iniIsInch ...): read them once the INI is settled.
        getINIVals()

        'nur für Service
        If File.Exists(Application.StartupPath & "\BrararioOPT.exe") Then Button4.Visible = True

        'Parameterfile holen und lesen 
        If INI.Lesen("CNC", "HDrillKeepEdge", iniTelteDex) = "True" Then 'Horizontales Drillen erhält die Kanten bei 3mm gegenüber Kante -HDrillKeepEdge)
            ' Only the exact text "True" turns horizontal-drill edge keeping on; any other value,
            ' including an empty or missing key, leaves it off.
            hDrillKeepEdge = 1
        Else
            hDrillKeepEdge = 0
        End If


        ' The 3D DXF export choice maps "12" and "2018" to their own check boxes; any other value,
        ' including an unset key, checks CheckBoxItem58 as the default.
        If INI.Lesen("Export", "3DDXF", iniTelteDex) = "12" Then '3dDXF Version19 new
            CheckBoxItem57.Checked = True
        ElseIf INI.Lesen("Export", "3DDXF", iniTelteDex) = "2018" Then '3dDXF Version19 new
            CheckBoxItem59.Checked = True
        Else
            CheckBoxItem58.Checked = True
        End If

        ' An unset 2D CAD entry is filled with the bundled tc_2dcad.exe path only when that file
        ' exists, so this step does not write a default that points at nothing. tc2DCAD_EXE is
        ' then taken from the INI only if the stored path exists; otherwise it keeps its current
        ' value.
        If INI.Lesen("CAD", "2DEXE", iniTelteDex) = "" Then
            If File.Exists(Application.StartupPath & "\TC_2DCAD\tc_2dcad.exe") Then
                INI.Schreiben("CAD", "2DEXE", Application.StartupPath & "\TC_2DCAD\tc_2dcad.exe", iniTelteDex)
            End If
        End If
        If File.Exists(INI.Lesen("CAD", "2DEXE", iniTelteDex)) Then
            tc2DCAD_EXE = INI.Lesen("CAD", "2DEXE", iniTelteDex)
        End If
        writeLogFile("Buttons1")




        'Pfad der Hardwaredaten
        hardwarePathName = Application.StartupPath
        ' Each data path starts at the program folder (textures and CNC data in subfolders) and is
        ' replaced below only when the INI names an existing location.
        materialPathName = Application.StartupPath
        texturePathName = Application.StartupPath & "\Textur"
        tcCNCPathName = Application.StartupPath & "\tcCNC"
        drawerINI = Application.StartupPath & "\DrawersWood.ini"
        materialPathName = Application.StartupPath

        ' The material file name is fixed before the material path is resolved, so in box mode a
        ' shared material folder must hold tcMaterial_box.tcMAT, not tcMaterial.tcMAT, for that
        ' folder to be used.
        hardwareFileName = "tcHardware.tcHW"
        materialFileName = "tcMaterial.tcMAT"
        ' Box mode is chosen either by startBox already set or by Product/Type equal to "box" in
        ' any letter case.
        If startBox = True Or UCase(INI.Lesen("Product", "Type", iniTelteDex)) = "BOX" Then
            materialFileName = "tcMaterial_box.tcMAT"
        End If

        ' Material and hardware follow the same pattern: an existing configured folder that
        ' contains the expected file stays the data path, and that file is also copied over the
        ' program-folder copy; a folder without the file falls back to the program folder. A
        ' failed copy only shows a message and leaves the shared path in use.
        If Directory.Exists(INI.Lesen("Path", "Material", iniTelteDex)) And INI.Lesen("Path", "Material", iniTelteDex) <> "" Then
            materialPathName = INI.Lesen("Path", "Material", iniTelteDex)
            If materialPathName.EndsWith("\") Then materialPathName = Strings.Mid(materialPathName, 1, Len(materialPathName) - 1)
            If Not File.Exists(materialPathName & "\" & materialFileName) Then
                materialPathName = Application.StartupPath
            Else
                Try
                    ' Overwrite is on, so the program-folder copy is refreshed on every start
                    ' while the shared file exists.
                    File.Copy(materialPathName & "\" & materialFileName, Application.StartupPath & "\" & materialFileName, True)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If

        If Directory.Exists(INI.Lesen("Path", "Hardware", iniTelteDex)) And INI.Lesen("Path", "Hardware", iniTelteDex) <> "" Then
            hardwarePathName = INI.Lesen("Path", "Hardware", iniTelteDex)
            If hardwarePathName.EndsWith("\") Then hardwarePathName = Strings.Mid(hardwarePathName, 1, Len(hardwarePathName) - 1)
            If Not File.Exists(hardwarePathName & "\" & hardwareFileName) Then
                hardwarePathName = Application.StartupPath
            Else
                Try
                    File.Copy(hardwarePathName & "\" & hardwareFileName, Application.StartupPath & "\" & hardwareFileName, True)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If

        ' The texture folder is taken from the INI without checking for any image file in it; a
        ' missing image only shows up when it is loaded.
        If Directory.Exists(INI.Lesen("Path", "Texture", iniTelteDex)) And INI.Lesen("Path", "Texture", iniTelteDex) <> "" Then
            texturePathName = INI.Lesen("Path", "Texture", iniTelteDex)
            If texturePathName.EndsWith("\") Then texturePathName = Strings.Mid(texturePathName, 1, Len(texturePathName) - 1)
        End If
        ' The texture files are read by Image.FromFile, which takes the path as it stands (no Mono path mapping).
        texturPath = texturePathName.Replace("\"c, Path.DirectorySeparatorChar)
        ' Ahorn1.jpg, creme.jpg and warning.jpg are expected directly in the texture folder; their
        ' full paths are built once here from texturPath.
        texturPathAhorn1 = Path.Combine(texturPath, "Ahorn1.jpg")
        texturPathcreme = Path.Combine(texturPath, "creme.jpg")
        texturPathWarning = Path.Combine(texturPath, "warning.jpg")

        ' tcCNC and DrawerINI are taken from the INI without copying anything; DrawerINI must name
        ' an existing file, not a folder, and a trailing backslash is still cut off.
        If Directory.Exists(INI.Lesen("Path", "tcCNC", iniTelteDex)) And INI.Lesen("Path", "tcCNC", iniTelteDex) <> "" Then
            tcCNCPathName = INI.Lesen("Path", "tcCNC", iniTelteDex)
            If tcCNCPathName.EndsWith("\") Then tcCNCPathName = Strings.Mid(tcCNCPathName, 1, Len(tcCNCPathName) - 1)
        End If

        If File.Exists(INI.Lesen("Path", "DrawerINI", iniTelteDex)) And INI.Lesen("Path", "DrawerINI", iniTelteDex) <> "" Then
            drawerINI = INI.Lesen("Path", "DrawerINI", iniTelteDex)
            If drawerINI.EndsWith("\") Then drawerINI = Strings.Mid(drawerINI, 1, Len(drawerINI) - 1)
        End If


        ' The start-file folder must hold tcStart.tc3d. If it does not, the user is told and
        ' startFileNameNet falls back to the program folder; if it does, the file is copied into
        ' the program folder, overwriting the local one.
        If Directory.Exists(INI.Lesen("Path", "tcStart", iniTelteDex)) And INI.Lesen("Path", "tcStart", iniTelteDex) <> "" Then
            startFileNameNet = INI.Lesen("Path", "tcStart", iniTelteDex)
            If startFileNameNet.EndsWith("\") Then startFileNameNet = Strings.Mid(startFileNameNet, 1, Len(startFileNameNet) - 1)
            If Not File.Exists(startFileNameNet & "\tcStart.tc3d") Then
                MsgBox("Datei nicht gefunden / File not found : " & vbCrLf & startFileNameNet & "\tcStart.tc3d")
                startFileNameNet = Application.StartupPath
            Else
                Try
                    File.Copy(startFileNameNet & "\tcStart.tc3d", Application.StartupPath & "\tcStart.tc3d", True)
                Catch ex As Exception
                    MsgBox(ex.Message & vbCrLf & startFileNameNet & "\tcStart.tc3d")
                End Try
            End If
        End If
        writeLogFile("Startdateien")

        'BIB Pfad (nicht die Daten, die Datenbank)
        If Directory.Exists(INI.Lesen("Path", "Bib", iniTelteDex)) And INI.Lesen("Path", "Bib", iniTelteDex) <> "" Then
            ' An existing Bib folder is used as is; an empty setting writes and uses the bib
            ' subfolder of the program folder. A configured folder that does not exist leaves
            ' bibBasePath unchanged.
            bibBasePath = INI.Lesen("Path", "Bib", iniTelteDex)
        ElseIf INI.Lesen("Path", "Bib", iniTelteDex) = "" Then
            INI.Schreiben("Path", "Bib", Application.StartupPath & "\bib", iniTelteDex)
            bibBasePath = Application.StartupPath & "\bib"
        End If
        writeLogFile("Bib")

        'Materialschema
        If Directory.Exists(INI.Lesen("Path", "Materialschema", iniTelteDex)) And INI.Lesen("Path", "Materialschema", iniTelteDex) <> "" Then
            ' An existing material-schema folder is used, an empty setting is replaced by the
            ' Materialschema subfolder of the program folder, and a configured but missing folder
            ' is created. Creation errors are swallowed for a configured path; for the default
            ' path MkDir runs outside any Try.
            matSchemaPath = INI.Lesen("Path", "Materialschema", iniTelteDex)
            If Not Directory.Exists(matSchemaPath) Then
                Try
                    MkDir(matSchemaPath)
                Catch ex As Exception
                End Try
            End If
        ElseIf INI.Lesen("Path", "Materialschema", iniTelteDex) = "" Then
            INI.Schreiben("Path", "Materialschema", Application.StartupPath & "\Materialschema", iniTelteDex)
            matSchemaPath = Application.StartupPath & "\Materialschema"
            If Not Directory.Exists(matSchemaPath) Then
                MkDir(matSchemaPath)
            End If
        Else
            matSchemaPath = INI.Lesen("Path", "Materialschema", iniTelteDex)
            If Not Directory.Exists(matSchemaPath) Then
                Try
                    MkDir(matSchemaPath)
                Catch ex As Exception
                End Try
            End If
        End If
        writeLogFile("Bib")

        'Pfad der Startdateien
        strStart = readRegistry("tc3dStart")
        ' A start file passed through the registry value tc3dStart replaces args(1) when it exists
        ' and ends in TC3D in any case. The value is cleared right after, so it is used for one
        ' start only.
        If IO.File.Exists(strStart) And UCase(strStart).EndsWith("TC3D") Then args(1) = strStart
        writeRegistry("tc3dStart", "")

        ' Val of a missing or non-numeric ReduceSizeSmartclick is 0, which is replaced by 1 so the
        ' divisions further down never divide by zero. With 2, cubeTCSize and the four arrow sizes
        ' are halved.
        dividerCubes = Val(INI.Lesen("Display", "ReduceSizeSmartclick", iniTelteDex))
        If dividerCubes = 0 Then dividerCubes = 1
        writeLogFile("Beschlag")

        If IO.File.Exists(Application.StartupPath & "\Beschlag.txt") Then
            ButtonItem145.Visible = True
        End If

        'Diverses zu Beginn setzen 
        ButtonItem116.Enabled = False
        ButtonItem48.Enabled = False
        stopUndoRedo = False
        movingMouse = False
        writeBackupLast = False
        movePlane = Plane.XZ
        drawingDepth = 100

        'Korpus Zeichnen
        addCabinetParameters(1000, 2000, 500, 0, 0, False, valFromString(TextBoxItem9.Text))
        ' addCabinetParameters has just created the first cabinet parameter set, before anything
        ' is drawn; the change counter and its text are reset after it.
        cabChange = 0
        cabChangeStr = ""

        ' All entity, cabinet-range and label indices start at -1, a value outside any list index,
        ' before the first drawing.
        cabVerticesSelected = False
        entSelectedFix = -1
        entityIndex = -1
        entityIndexLast = -1
        entCabinetNew = -1
        entCabinetNewRange = -1
        entCabinetNewStart = -1
        entCabinetNewEnd = -1
        labelIDEntity = -1
        labelIDVertex1 = -1
        labelIDVertex2 = -1
        TextBoxX9.Visible = False 'werden bei Clash einige Dinge unsichtbar, mit dem Befehl alles wieder sichtbar gesetzt werden
        ' All visibility flags start on here; the SmartklickState decoding further down may switch
        ' dimensions, arrows and cubes off again.
        visibleTCCube = True
        visibleTCCubeArea = True
        visibleArrow = True
        visibleDim = True
        visibleDimArea = True
        visibleDimRoom = True
        visibleFront = True
        visibleFrontDoorsOnly = True
        visibleInterior = True

        ' These divide whatever values the fields hold at this point, so a second run of OnLoad on
        ' the same form would shrink them again. Example: cubeTCSize 40 with divider 2 becomes 20.
        cubeTCSize = cubeTCSize / dividerCubes
        arrowTCL1 = arrowTCL1 / dividerCubes
        arrowTCL2 = arrowTCL2 / dividerCubes
        arrowTCRad1 = arrowTCRad1 / dividerCubes
        arrowTCRad2 = arrowTCRad2 / dividerCubes

        openFront = False
        moveCabinetXY = False 'wenn ESC gedrückt, ist false

        ' moveCabinet starts at -1, outside any cabinet list index.
        moveCabinet = -1

        TextBoxItem106.Text = "0"
        TextBoxItem107.Text = "0"
        TextBoxItem108.Text = "0"

        ' The radial menus are parked at x = -100, left of the form's visible area.
        RadialMenuFront.Left = -100
        RadialMenuCabParameters.Left = -100
        RadialMenuArea.Left = -100
        RadialMenuBack.Left = -100
        RadialMenuCabParts.Left = -100
        RadialMenuCornerDetails.Left = -100
        RadialMenuEndOfCabinet.Left = -100
        RadialMenuRoomElements.Left = -100

        ' The fill* calls run as one block between two log entries; a failure inside it leaves
        ' "fillALL" in the log without "fillALL fertig".
        writeLogFile("fillALL")
        filledges()
        fillveneers()
        fillsurfaces()
        fillpanels()
        fillMaterialsets()
        fillPatterns()
        fillDrawerPatterns()
        fillHingePatterns()
        fillConnections()
        fillHelpItems()
        writeLogFile("fillALL fertig")

        slA = 0
        slSZ = roomHeight - 0.001
        srA = 0
        srSZ = roomHeight - 0.001

        ' After fillMaterial the model regenerates its entities, repaints, switches to the top
        ' view and zooms to fit, so the first view shows the whole scene from above.
        fillMaterial()

        Model1.Entities.Regen()


        Model1.Invalidate()

        Model1.SetView(viewType.Top)
        Model1.ZoomFit()
        ' Item 1 of each combo is selected, so each of these combos needs at least two items from
        ' its designer setup or this line throws.
        ComboBoxItem1.Text = ComboBoxItem1.Items.Item(1).ToString()          ' Front
        ComboBoxItem2.Text = ComboBoxItem2.Items.Item(1).ToString()          ' Back
        ComboBoxItem8.Text = ComboBoxItem8.Items.Item(1).ToString()           ' Interior

        ' Panel1 and Panel3 start collapsed to zero width.
        Panel1.Width = 0
        Panel3.Width = 0

        writeLogFile("INIT Tabs")
        MetroTabItem1.Select()

        ' A language file is chosen in this order: the INI entry if it names an existing file,
        ' else a culture match for Spanish, French or German, else English. With no INI entry and
        ' culture fr-CA the French file is chosen, since only the "fr-" part of the name is
        ' checked.
        nameLang = INI.Lesen("Language", "Filename", iniTelteDex)
        If (nameLang = "" Or Not File.Exists(nameLang)) And CultureInfo.CurrentCulture.Name.Contains("es-") Then
            nameLang = Application.StartupPath & "\es-ES.tcLang"
        ElseIf (nameLang = "" Or Not File.Exists(nameLang)) And CultureInfo.CurrentCulture.Name.Contains("fr-") Then
            nameLang = Application.StartupPath & "\fr-FR.tcLang"
        ElseIf (nameLang = "" Or Not File.Exists(nameLang)) And CultureInfo.CurrentCulture.Name.Contains("de-") Then
            nameLang = Application.StartupPath & "\de-DE.tcLang"
        ElseIf (nameLang = "" Or Not File.Exists(nameLang)) Then
            nameLang = Application.StartupPath & "\en-EN.tcLang"
        End If


        ' nameLang is saved before the fallback and restored after it: if the chosen file is
        ' missing the German file is loaded, but the flag selection below still compares the
        ' originally chosen path.
        Dim nameLangA = nameLang
        If File.Exists(nameLang) Then
            languageUsed.Load(nameLang)
        Else
            languageUsed.Load(Application.StartupPath & "\de-DE.tcLang")
            nameLang = Application.StartupPath & "\de-DE.tcLang"
        End If
        nameLang = nameLangA

        writeLogFile("Sprache")


        ' The flag image is picked by comparing the full path with files in the program folder; a
        ' language file elsewhere matches none and leaves ButtonItem126's image unchanged.
        If nameLang = Application.StartupPath & "\de-DE.tcLang" Then
            ButtonItem126.Image = ButtonItem151.Image
        ElseIf nameLang = Application.StartupPath & "\en-EN.tcLang" Then
            ButtonItem126.Image = ButtonItem152.Image
        ElseIf nameLang = Application.StartupPath & "\es-ES.tcLang" Then
            ButtonItem126.Image = ButtonItem158.Image
        ElseIf nameLang = Application.StartupPath & "\fr-FR.tcLang" Then
            ButtonItem126.Image = ButtonItem160.Image
        ElseIf nameLang = Application.StartupPath & "\fi-FI.tcLang" Then
            ButtonItem126.Image = ButtonItem159.Image
        ElseIf nameLang = Application.StartupPath & "\it-IT.tcLang" Then
            ButtonItem126.Image = ButtonItem161.Image
        ElseIf nameLang = Application.StartupPath & "\nl-NL.tcLang" Then
            ButtonItem126.Image = ButtonItem162.Image
        ElseIf nameLang = Application.StartupPath & "\pl-PL.tcLang" Then
            ButtonItem126.Image = ButtonItem163.Image
        ElseIf nameLang = Application.StartupPath & "\cs-CZ.tcLang" Then
            ButtonItem126.Image = ButtonItem164.Image
        ElseIf nameLang = Application.StartupPath & "\hu-HU.tcLang" Then
            ButtonItem126.Image = ButtonItem165.Image
        ElseIf nameLang = Application.StartupPath & "\nl-BE.tcLang" Then
            ButtonItem126.Image = ButtonItem166.Image
        ElseIf nameLang = Application.StartupPath & "\tr-TR.tcLang" Then
            ButtonItem126.Image = ButtonItem167.Image
        ElseIf nameLang = Application.StartupPath & "\lv-LV.tcLang" Then
            ButtonItem126.Image = ButtonItem168.Image
        ElseIf nameLang = Application.StartupPath & "\sr-BA.tcLang" Then
            ButtonItem126.Image = ButtonItem169.Image
        ElseIf nameLang = Application.StartupPath & "\si-SI.tcLang" Then
            ButtonItem126.Image = ButtonItem170.Image
        ElseIf nameLang = Application.StartupPath & "\de-CH.tcLang" Then
            ButtonItem126.Image = ButtonItem171.Image
        ElseIf nameLang = Application.StartupPath & "\bg-BG.tcLang" Then
            ButtonItem126.Image = ButtonItem173.Image
        End If

        writeLogFile("Lizenz Start")
        ' protectMe's result is stored now but acted on only after the mode prompt and the update
        ' steps below; a failed license ends the process there.
        globalVars.licenceAktivated(0) = protectMe()


        ' The block runs only while neither colour scheme is active; it turns on the yellow scheme
        ' and stores BaseColor2024 = 1 in the INI.
        If isTelteDexSerialnumber And Not useBrown And Not useYellow Then 'GoBrown
            useYellow = True
            INI.Schreiben("Display", "BaseColor2024", "1", iniTelteDex)

            ' mc starts with a red base and a light-gray canvas; since useYellow was just set, the
            ' base colour is replaced by the three slash-separated numbers, read as red, green and
            ' blue with alpha 255. Val and Int turn each part into a whole number.
            Dim mc As MetroColorGeneratorParameters
            mc.BaseColor = System.Drawing.Color.Red
            mc.CanvasColor = System.Drawing.Color.LightGray
            If useYellow Or useBrown Then
                Dim str3 As String = "165/154/132"
                Dim str2() As String = Strings.Split(str3, "/")
                If str2.Length >= 3 Then mc.BaseColor = Color.FromArgb(255, CInt(Int(Val(str2(0)))), CInt(Int(Val(str2(1)))), CInt(Int(Val(str2(2)))))
            End If
            LabelX1.BackColor = Panel3.BackColor
            StyleManager1.MetroColorParameters = mc
            Model1.ActiveViewport.Background.TopColor = System.Drawing.Color.LightGray
            Model1.ActiveViewport.Background.BottomColor = System.Drawing.Color.DarkGray
            ' A non-empty CanvasColor setting makes both gradient ends the canvas colour held in
            ' mc (light gray), not the value stored under that key.
            If INI.Lesen("Display", "CanvasColor", iniTelteDex) <> "" Then
                Model1.ActiveViewport.Background.TopColor = mc.CanvasColor
                Model1.ActiveViewport.Background.BottomColor = mc.CanvasColor
            End If
            CheckBoxX4.BackColor = System.Drawing.Color.DarkGray

            If useYellow Then
                loadYellow()
            ElseIf useBrown Then
                loadBrown()
            End If

        End If

        If useYellow Or useBrown Then
            SwitchButtonItem2.Value = True

        Else
            SwitchButtonItem2.Value = True
        End If

        ' The executable's build date is written as day-month-year-hour-minute-second; the hh
        ' pattern gives a 12-hour hour with no AM/PM marker. The same date is later passed to the
        ' program version check.
        Dim compileDateExe = protectAPP.GetLastCompileDate(Application.ExecutablePath)
        Dim stringOfdateExe = compileDateExe.ToString("dd-MM-yyyy-hh-mm-ss")
        INI.Schreiben("License", "ExeDate", stringOfdateExe, iniTelteDex)
        Dim InputBox27 As String

        ' For one specific serial number the user picks a start mode: 1 partner mode, 11 partner
        ' mode as customer, 2 box mode, 3 Corpora mode; any other answer, including the default 0,
        ' changes nothing. The reply string is compared as a number.
        If serialNumberHTTP = "<SERIAL_NUMBER_1>" Then
            InputBox27 = InputBox("PelraTo (0/1)?", "PelraTo", "0", 100, 100)
            If InputBox27 = 1 Then
                startPelraTo = True
            ElseIf InputBox27 = 11 Then
                startPelraTo = True
                startPelraToCustomer = True
            ElseIf InputBox27 = 2 Then
                startBox = True
            ElseIf InputBox27 = 3 Then
                startCorpora = True
            End If
        ElseIf serialNumberHTTP = "<SERIAL_NUMBER_2>" Then

        End If

        ' A second command-line argument equal to NCAD in any case sets startNCAD; args(1) may
        ' already hold a start file from the registry step above.
        If args IsNot Nothing Then
            If args.Length > 1 Then
                If args(1) IsNot Nothing Then
                    If args(1).ToUpper = "NCAD" Then startNCAD = True
                End If
            End If
        End If


        ' A configured 2D CAD path that no longer exists is replaced by the bundled default path,
        ' whether or not that default exists; an empty setting leaves tc2DCAD_EXE as set earlier.
        If INI.Lesen("CAD", "2DEXE", iniTelteDex) <> "" Then
            If File.Exists(INI.Lesen("CAD", "2DEXE", iniTelteDex)) Then
                tc2DCAD_EXE = INI.Lesen("CAD", "2DEXE", iniTelteDex)
            Else
                tc2DCAD_EXE = Application.StartupPath & "\TC_2DCAD\tc_2dcad.exe"
            End If
        End If

        ' Partner mode: leftovers of an earlier update run are handled first, then the online data
        ' and program checks, then settings from TelteDexM3.ini are merged.
        If startPelraTo Then


            Dim MDName2 = Application.StartupPath & "\UpdateM3.exe"
            Dim MDName3 = Application.StartupPath & "\UpdateM31.exe"
            Dim MDNameTempZip = Application.StartupPath & "\TempFileM3.zip"
            Dim MDNameTempZipF = Application.StartupPath & "\TempFileM3F.zip"


            ' A Changelog.txt left in the program folder is shown once: it replaces
            ' ChangelogLast.txt, is deleted, and the copy is opened with its associated program.
            ' Any error skips the rest of this step silently.
            Dim changelogFile = Application.StartupPath & "\Changelog.txt", lastChangelogFile = Application.StartupPath & "\ChangelogLast.txt"

            Try
                If System.IO.File.Exists(changelogFile) Then
                    If System.IO.File.Exists(lastChangelogFile) Then
                        Kill(lastChangelogFile)
                    End If
                    System.IO.File.Copy(changelogFile, lastChangelogFile)
                    Kill(changelogFile)
                    System.Diagnostics.Process.Start(lastChangelogFile)

                End If

            Catch ex As Exception
            End Try


            ' The two temporary download archives from an earlier run are deleted, each in its own
            ' Try, so one failure does not stop the other.
            Try
                If System.IO.File.Exists(MDNameTempZip) Then
                    Kill(MDNameTempZip)
                End If
            Catch ex As Exception
            End Try
            Try
                If System.IO.File.Exists(MDNameTempZipF) Then
                    Kill(MDNameTempZipF)
                End If
            Catch ex As Exception
            End Try

            ' A pending UpdateM31.exe replaces UpdateM3.exe and is then removed; any error is
            ' shown in a message box, and the files stay as far as the steps got.
            Try
                If System.IO.File.Exists(MDName3) Then
                    Kill(MDName2)
                    System.IO.File.Copy(MDName3, MDName2)
                    Kill(MDName3)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' Without an internet connection only a German notice about possibly outdated prices
            ' is shown and both online checks are skipped; the serial number checked earlier also
            ' skips them.
            If Not isConnectedToInternet Then
                MsgBox("Es konnte keine Verbindung zum Datenserver hergestellt werden." & vbCrLf & "Die angezeigten Preise sind möglicherweise nicht aktuell.")
            ElseIf serialNumberHTTP <> "<SERIAL_NUMBER_1>" Then
                ' FileDate holds the last data-archive date as dash-separated numbers: six or more
                ' parts give year, month, day, hour, minute and second, three to five give the
                ' date only, and fewer keep the fixed default date. The result is the reference
                ' date sent to the data check.
                Dim tmpStri As String() = Strings.Split(INI.Lesen("PelraTo", "FileDate", iniTelteDex), "-")
                Dim hix As Date = New Date(2000, 1, 1)
                If tmpStri.Length > 5 Then
                    hix = New Date(CInt(tmpStri(0)), CInt(tmpStri(1)), CInt(tmpStri(2)), CInt(tmpStri(3)), CInt(tmpStri(4)), CInt(tmpStri(5)))
                ElseIf tmpStri.Length > 2 Then
                    hix = New Date(CInt(tmpStri(0)), CInt(tmpStri(1)), CInt(tmpStri(2)))
                End If

                ' A reply starting with "NIX OK" means newer data: the comma-separated fields
                ' after the first are stored back as FileDate in the same dash form the parse
                ' above reads, all six when more than six fields arrive, else the first three when
                ' there are four to six.
                Dim xlsVersion = protectAPP.readVersionFilesFromURLMDrei(hix)
                If xlsVersion.StartsWith("NIX OK") Then 'oder Error

                    Dim tmpSStr As String() = Strings.Split(xlsVersion, ",")
                    If tmpSStr.Length > 6 Then
                        INI.Schreiben("PelraTo", "FileDate", tmpSStr(1) & "-" & tmpSStr(2) & "-" & tmpSStr(3) & "-" & tmpSStr(4) & "-" & tmpSStr(5) & "-" & tmpSStr(6), iniTelteDex)
                    ElseIf tmpSStr.Length > 3 Then
                        INI.Schreiben("PelraTo", "FileDate", tmpSStr(1) & "-" & tmpSStr(2) & "-" & tmpSStr(3), iniTelteDex)
                    End If


                    ' The archive address switches to its test variant when PelraTo/TestDates is
                    ' "1". Any old temporary file is removed first, then getNewFiles downloads
                    ' into it, with the program folder as the target argument.
                    Dim PelraToDownload = "https://partner-shop.example/url/tcx/TelteDex20XXFiles.zip"
                    If INI.Lesen("PelraTo", "TestDates", iniTelteDex) = "1" Or serialNumberHTTP = "<SERIAL_NUMBER_1>" Then
                        PelraToDownload = "https://partner-shop.example/url/tcx/TelteDex20XXFiles1.zip"
                    End If
                    Dim DownloadTempFile = Application.StartupPath & "\TempFileM3F.zip"
                    Try
                        Kill(DownloadTempFile)
                    Catch ex As Exception
                    End Try

                    protectAPP.getNewFiles(PelraToDownload, DownloadTempFile, Application.StartupPath)


                ElseIf xlsVersion.Contains("Error") Then

                End If


                ' The program check compares against the build date read above; unlike the data
                ' check, only the exact reply "NIX OK" starts getNewExe, with the test archive
                ' when TestDates is "1".
                Dim osVersionDate = protectAPP.readVersionFromURLMDrei(compileDateExe)
                If osVersionDate = "NIX OK" Then

                    Dim PelraToDownload = "https://partner-shop.example/url/tcx/TelteDex20XX_21_64.zip"
                    If INI.Lesen("PelraTo", "TestDates", iniTelteDex) = "1" Or serialNumberHTTP = "<SERIAL_NUMBER_1>" Then
                        PelraToDownload = "https://partner-shop.example/url/tcx/TelteDex20XX_21_641.zip"
                    End If
                    Dim DownloadTempFile = Application.StartupPath & "\TempFileM3.zip"
                    Try
                        Kill(DownloadTempFile)
                    Catch ex As Exception
                    End Try

                    protectAPP.getNewExe(PelraToDownload, DownloadTempFile)

                ElseIf osVersionDate.Contains("Error") Then

                End If

            End If

            ' TelteDexM3.ini lines have the form section|key|value; fields after the third are
            ' joined back with "|", so values may contain the separator, and $INSTPATH$ becomes
            ' the program folder. Lines with fewer than three fields are skipped. Example:
            ' "Path|Bib|$INSTPATH$\bib" writes Path/Bib as the program folder plus \bib.
            If File.Exists(m3BaugruppenPfad & "\TelteDexM3.ini") Then
                Dim textfile = New StreamReader(m3BaugruppenPfad & "\TelteDexM3.ini", System.Text.Encoding.Default)
                Dim LineString As String = ""
                While Not textfile.EndOfStream
                    LineString = Trim(textfile.ReadLine)
                    Dim st As String() = Strings.Split(LineString, "|")
                    If st.Length > 3 Then
                        Dim strHelp = st(2)
                        For ix = 3 To st.Length - 1
                            strHelp &= "|" & st(ix)
                        Next
                        ' Path keys written here were already read near the top of this method, so
                        ' they take effect on the next start; keys read later in this method, such
                        ' as the PelraTo ones and those reread by the second getINIVals call, see
                        ' the merged values now.
                        INI.Schreiben(st(0), st(1), Replace(strHelp, "$INSTPATH$", Application.StartupPath), iniTelteDex)
                    ElseIf st.Length > 2 Then
                        INI.Schreiben(st(0), st(1), Replace(st(2), "$INSTPATH$", Application.StartupPath), iniTelteDex)
                    End If
                End While
                textfile.Dispose()
                textfile = Nothing
                ' After the merge the file is moved to TelteDexM3.bak, so its settings are applied
                ' once. A later start merges again only if a new TelteDexM3.ini appears.
                If File.Exists(m3BaugruppenPfad & "\TelteDexM3.bak") Then
                    Kill(m3BaugruppenPfad & "\TelteDexM3.bak")
                End If
                System.IO.File.Copy(m3BaugruppenPfad & "\TelteDexM3.ini", m3BaugruppenPfad & "\TelteDexM3.bak")
                Kill(m3BaugruppenPfad & "\TelteDexM3.ini")
            End If

        End If

        'LIZENZGECHECK Beginn
        If Not globalVars.licenceAktivated(0) Then
            ' Without a license the message shows the serial number, uses a new top-most form as
            ' owner, and End then terminates the whole application, so nothing below runs.
            MessageBox.Show(New Form With {.TopMost = True}, useLanguage.msgKeineLizenz & vbCrLf & vbCrLf & serialNumberHTTP, "TelteDex", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
            End
        Else
            ' The title is chosen by license file name first; the partner-mode set-up runs only
            ' when that name does not match.
            If licFileName = "TelteDex_20XX_HH.lic" Then
                TitleTextStr = "CC NEO" 'for HH
                MetroShell1.TitleText = TitleTextStr
            ElseIf startPelraTo Then
                startPelraTo = True
                ' StartkorpusSelect lists start-file titles separated by ";" (default "Mein
                ' Startkorpus"); StartkorpusIndex stores the chosen entry.
                Dim help0 As String = INI.Lesen("PelraTo", "StartkorpusSelect", iniTelteDex) 'Titel
                Dim help1 As String = INI.Lesen("PelraTo", "StartkorpusIndex", iniTelteDex) 'Index
                If help0 = "" Then help0 = "Mein Startkorpus"
                Dim help0Arr As String() = Strings.Split(help0, ";")
                ' With no stored index, the ticket dialog is reused as a picker: its list box
                ' covers the text box area and lists entries as "index - title". Val of the empty
                ' setting is 0, so the first entry is preselected in the list and in Label1.
                If help1 = "" Then
                    With showTickets
                        .ListBox1.Top = .RichTextBox1.Top
                        .ListBox1.Left = .RichTextBox1.Left
                        .ListBox1.Height = .RichTextBox1.Height
                        .ListBox1.Width = .RichTextBox1.Width
                        .ListBox1.Visible = True
                        .ComboBox1.Visible = False
                        .Button1.Text = "Öffnen"
                        .Button1.Visible = True
                        .TextBox1.Visible = False
                        .Label1.Visible = True
                        .Text = "Startdatei wählen"
                        .ListBox1.Items.Clear()
                        For ix = 0 To help0Arr.Length - 1
                            .ListBox1.Items.Add(ix & " - " & help0Arr(ix))
                        Next
                        .Label1.Text = .ListBox1.Items(Val(help1))
                        .ListBox1.SelectedIndex = Val(help1)
                        .ShowDialog()
                        ' help1 takes whatever text Label1 holds after the dialog closes, such as
                        ' "2 - Title", and that whole text is stored; for entries of that form Val
                        ' is never negative, so it is always written, and Val reads the leading 2
                        ' on later starts.
                        help1 = .Label1.Text
                        If Val(help1) >= 0 Then INI.Schreiben("PelraTo", "StartkorpusIndex", help1, iniTelteDex)
                    End With
                End If
                ' Index 0 keeps the default start file. A higher index looks for tcStart_ followed
                ' by the leading number of the stored index; a stored "2" gives tcStart_2.tc3d. A missing file also
                ' leaves the default.
                If Val(help1) > 0 Then
                    Dim start As String = Application.StartupPath & "\tcStart_" & Val(help1) & ".tc3d"
                    If File.Exists(start) Then
                        startFileName = start
                    End If
                End If
                Dim ix0 = help0Arr.Length
                ' Without args(0), and unless customer mode is already on, the user is asked for
                ' customer mode: 1 sets the partner to PelraToKunde; any other answer clears
                ' isPointsVersion, isDemo, goOnly, noCNC, noPrint and noOPT and sets isProVersion.
                ' With args(0) set, Customer = "2" in the INI selects customer mode instead.
                If args(0) Is Nothing And Not startPelraToCustomer Then
                    If InputBox("PelraTo-Customer (0/1)?", "PelraTo", "0", 100, 100) = 1 Then
                        valPartner = "PelraToKunde"
                        startPelraToCustomer = True
                    Else
                        isPointsVersion = False
                        isDemo = False
                        goOnly = False
                        noCNC = False
                        noPrint = False
                        noOPT = False
                        isProVersion = True
                    End If
                ElseIf INI.Lesen("PelraTo", "Customer", iniTelteDex) = "2" Then
                    valPartner = "PelraToKunde"
                    startPelraToCustomer = True
                Else
                    isPointsVersion = False
                    isDemo = False
                    goOnly = False
                    noCNC = False
                    noPrint = False
                    noOPT = False
                    isProVersion = True
                End If

                TitleTextStr = "Meisterplaner"
                MetroShell1.TitleText = TitleTextStr


                ' TextBoxX13 is widened fourfold, and the two label/text pairs after it are
                ' chained to its right edge, with 40 px before each label and 10 px between label
                ' and box.
                TextBoxX13.Width *= 4
                PelraToParameterLesen("", "", "", "", "", "")

                ' A working-directory entry that names an existing .TC3D file becomes args(1) and
                ' is loaded by the project-load step further down.
                If File.Exists(globalVars.Arbeitsverzeichnis_Text) And UCase(Trim(globalVars.Arbeitsverzeichnis_Text)).EndsWith(".TC3D") Then
                    args(1) = Trim(globalVars.Arbeitsverzeichnis_Text)
                End If

                readBGRMDrei()
                readKantenProfile()
                LabelX18.Visible = True
                LabelX19.Visible = True
                TextBoxX22.Visible = True
                TextBoxX23.Visible = True
                LabelX18.Left = TextBoxX13.Left + TextBoxX13.Width + 40
                TextBoxX22.Left = LabelX18.Left + LabelX18.Width + 10
                LabelX19.Left = TextBoxX22.Left + TextBoxX22.Width + 40
                TextBoxX23.Left = LabelX19.Left + LabelX19.Width + 10

                ButtonItem49.Text = "Weinkreuz"
                colorEdge1mmWert = 0.8
                colorNoEdge = System.Drawing.Color.Black
                colorEdge0mm = System.Drawing.Color.Red
                colorEdge05mm = System.Drawing.Color.Red
                colorEdge1mm = System.Drawing.Color.Green
                colorEdge2mm = System.Drawing.Color.Blue
                ' LabelX7 is placed 130 px left of ComboBoxEx2 at the height of ButtonX1, and
                ' TextBoxX11 follows it with a 5 px gap; ComboBoxEx2 then moves to line up with
                ' TextBoxX11.
                LabelX7.Left = ComboBoxEx2.Left - 130
                LabelX7.Top = ButtonX1.Top
                TextBoxX11.Left = LabelX7.Left + LabelX7.Width + 5
                TextBoxX11.Top = LabelX7.Top
                TextBoxX11.Width = 120
                ComboBoxEx2.Left = TextBoxX11.Left

                Dim strMat As String() = Strings.Split(INI.Lesen("PelraTo", "MatSelect", iniTelteDex), ";")
                Dim strMatL As String = INI.Lesen("PelraTo", "MatSelectLast", iniTelteDex)

                ' Strings.Split returns one element even for an empty setting, so ComboBoxEx6 is
                ' shown in partner mode in every case, with one empty item when MatSelect is
                ' unset. A stored last choice is put back as its text.
                If strMat.Length > 0 Then
                    ComboBoxEx2.Top -= 1
                    ComboBoxEx6.Visible = True
                    ComboBoxEx6.Left = TextBoxX11.Left
                    ComboBoxEx6.Top = ComboBoxEx2.Top + ComboBoxEx2.Height
                    ComboBoxEx6.Width = ComboBoxEx2.Width
                    ComboBoxEx6.Items.Clear()
                    For Each sts In strMat
                        ComboBoxEx6.Items.Add(sts)
                    Next
                    If strMatL <> "" Then
                        ComboBoxEx6.Text = strMatL
                    End If
                End If
                CheckBoxX3.Left = TextBoxX11.Left
                TextBoxX1.Left = TextBoxX11.Left + TextBoxX11.Width + 5
                TextBoxX1.Top = LabelX7.Top
                TextBoxX1.Width = 35
                LabelX2.Left = TextBoxX1.Left + TextBoxX1.Width + 5
                LabelX2.Top = LabelX7.Top
                ListView1.Height = 97
                ButtonX1.Left = ButtonX9.Left - ButtonX1.Width - 5
                ButtonX1.Top = CheckBoxX3.Top
                ButtonX1.Text = "Material"
                ButtonX9.Top = CheckBoxX3.Top
                ButtonX9.Height = 94
                ButtonX9.Visible = True
                strEinzelteilMarker = "ET_"

                Dim maxW = 750
                ' Dropdown widths default to 750 px; only a DDWidth above 400 replaces that, so
                ' small or missing values keep 750.
                If Val(INI.Lesen("PelraTo", "DDWidth", iniTelteDex)) > 400 Then maxW = Val(INI.Lesen("PelraTo", "DDWidth", iniTelteDex))

                ComboBoxItem3.DropDownWidth = maxW
                ComboBoxItem16.DropDownWidth = maxW
                ' The first item of ComboBoxEx2 is selected, so that combo must already hold items
                ' at this point.
                ComboBoxEx2.Text = ComboBoxEx2.Items(0).ToString


                DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                DataGridView1.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

                ButtonItem249.Visible = False


                ' The watch folder comes from FileWatchPath when that folder exists, else
                ' PelraToWatch in the program folder. The watcher starts only if the chosen folder
                ' exists and customer mode is off; the empty filter covers every file, and changes
                ' to names, folders, write and access times raise events.
                Dim fPath As String = INI.Lesen("PelraTo", "FileWatchPath", iniTelteDex)
                If fPath <> "" Then
                    If Not Directory.Exists(fPath) Then
                        fPath = Application.StartupPath & "\PelraToWatch"
                    Else
                        fPath = fPath
                    End If
                Else
                    fPath = Application.StartupPath & "\PelraToWatch"
                End If
                If IO.Directory.Exists(fPath) And Not startPelraToCustomer Then
                    With FileSystemWatcher1
                        .Path = fPath
                        .Filter = ""
                        .IncludeSubdirectories = False
                        .NotifyFilter = (((NotifyFilters.FileName Or NotifyFilters.DirectoryName) Or NotifyFilters.LastWrite) Or NotifyFilters.LastAccess)
                        .EnableRaisingEvents = True
                    End With
                End If
            End If

            ' Beta builds get " (Beta=1) " appended to whichever title was set above.
            If INI.Lesen("License", "Beta", iniTelteDex) = "1" Then
                TitleTextStr = TitleTextStr & " (Beta=1) "
                MetroShell1.TitleText = TitleTextStr
            End If
        End If
        ' 27.07.21 Start Neue Funktionen
        prepareNewFunctions()
        PrepareLayers()
        writeLogFile("Lizenz fertig")
        fillPartTypes()
        changeVarsUI.loadHardware()
        changeVarsUI.loadMaterial()
        'end 27.07.21

        'Corpora Pfad
        Dim strPinn As String = readRegistry("PinnStart", "0")
        ' PinnStart in the registry defaults to "0"; RegStart = 1 or the mode prompt forces "1".
        ' Across starts the value steps from 1 to 2 to 0: a registry-triggered Corpora start
        ' writes 2, and the next start resets it to 0 without entering Corpora mode.
        If INI.Lesen("Corpora", "RegStart", iniTelteDex) = "1" Or startCorpora = True Then strPinn = "1"

        If strPinn = "1" Then
            startCorpora = True
            writeRegistry("PinnStart", "2")
            ' The material file name goes back to tcMaterial.tcMAT even in box mode, after the
            ' material path above was already resolved with the earlier name.
            materialFileName = "tcMaterial.tcMAT"

            If INI.Lesen("Corpora", "ShowMatInfo", iniTelteDex) = "1" Then
                showMsgTelteDex("Materialpfad:" & materialPathName & vbCrLf & "Existiert material.3db:" & File.Exists(materialPathName & "\material.3db").ToString(), "Corpora Info")
            End If
            '11.06.21
            If File.Exists(materialPathName & "\material.3db") Then
                ' material.3db is imported when it is newer than material.3dbold; for a missing
                ' .3dbold File.GetLastWriteTime returns a fixed early default, so the import also
                ' runs when no earlier import exists. The file is then moved to .3dbold, and
                ' ImportAlways = 1 imports a present material.3db even when it is not newer.
                If File.GetLastWriteTime(materialPathName & "\material.3db") > File.GetLastWriteTime(materialPathName & "\material.3dbold") Then
                    'materialimport, überspringen, wenn materialimport.3dbold neuer
                    If File.Exists(materialPathName & "\material.3dbold") Then
                        Kill(materialPathName & "\material.3dbold")
                    End If
                    importMaterial3db(materialPathName & "\material.3db")
                    System.IO.File.Copy(materialPathName & "\material.3db", materialPathName & "\material.3dbold")
                    Kill(materialPathName & "\material.3db")
                ElseIf INI.Lesen("Corpora", "ImportAlways", iniTelteDex) = "1" Then
                    If File.Exists(materialPathName & "\material.3dbold") Then
                        Kill(materialPathName & "\material.3dbold")
                    End If
                    importMaterial3db(materialPathName & "\material.3db")
                    System.IO.File.Copy(materialPathName & "\material.3db", materialPathName & "\material.3dbold")
                    Kill(materialPathName & "\material.3db")
                End If
            End If

        ElseIf strPinn = "2" Then
            writeRegistry("PinnStart", "0")
        End If

        ' Pricing is filled only while the list is still empty, so entries filled earlier are
        ' kept.
        If cabPricingList.Count = 0 Then fillPricing()
        writeLogFile("Pricing fertig")

        ' Box mode is set when the flag or Product/Type = BOX asks for it; initBox then prepares
        ' it and ButtonItem249 becomes the CNC button.
        If startBox = True Or UCase(INI.Lesen("Product", "Type", iniTelteDex)) = "BOX" Then
            startBox = True
            'Kreatorns
            initBox()
            ButtonItem249.Text = "CNC" 'BearbeitungsparameterLanguage
            ButtonItem249.Enabled = True
            ButtonItem249.Visible = True

        End If

        If isTopKitchenVersion Then
            LabelX1.Visible = False
            LabelX11.Visible = False
            Button1.Visible = False
            Button2.Visible = False
        End If

        ' This method writes APPClosedOK/State = 0 once a project is loaded below, so finding 0
        ' here means the value was not changed since an earlier start. The reply is read from
        ' MsgYN: 1 loads backupLast.tc3D and 2 loads hotline.tc3D through args(1); other replies
        ' keep args as they are.
        If INI.Lesen("APPClosedOK", "State", iniTelteDex) = "0" Then
            showMsgTelteDex("Applikation nicht korrekt beendet." & vbCrLf & "Soll letztes Backup geladen werden?" & vbCrLf & vbCrLf & "Application did not terminate properly." & vbCrLf & "Load last backup?", "")
            If MsgYN = 1 Then
                args(1) = Application.StartupPath & "\backupLast.tc3D"
            ElseIf MsgYN = 2 Then
                args(1) = Application.StartupPath & "\hotline.tc3D"
            End If
        End If

        ' SmartklickStateStart above 0 replaces SmartklickState. Thresholds are strict: over 100
        ' turns dimensions on, over 30, 20 and 10 set the cube flags, and a remainder over 1 turns
        ' arrows on. Example 135: dimensions on, 35 left; cube and cube area on, 5 left; arrows
        ' on. For 130 the 30 step is skipped (30 is not over 30), so the 20 step gives cube area
        ' only, then arrows on.
        Dim smartClickState As Integer = Val(INI.Lesen("Display", "SmartklickState", iniTelteDex))
        Dim SmartClickStateStart As Integer = Val(INI.Lesen("Display", "SmartklickStateStart", iniTelteDex))
        renderStateID = Val(INI.Lesen("Display", "renderStateID", iniTelteDex))
        If SmartClickStateStart > 0 Then smartClickState = SmartClickStateStart
        If smartClickState > 0 Then
            visibleDim = False
            visibleArrow = False
            visibleTCCube = False

            If smartClickState > 100 Then
                visibleDim = True
                smartClickState = smartClickState - 100
            End If
            If smartClickState > 30 Then
                visibleTCCube = True
                visibleTCCubeArea = True
                smartClickState = smartClickState - 30
            End If
            If smartClickState > 20 Then
                visibleTCCube = False
                visibleTCCubeArea = True
                smartClickState = smartClickState - 20
            End If
            If smartClickState > 10 Then
                visibleTCCube = True
                visibleTCCubeArea = True
                smartClickState = smartClickState - 10
            End If
            If smartClickState > 1 Then
                visibleArrow = True
            End If
        End If

        ' renderStateID 1 to 4 pick edge and display modes; any other value, including 0 from an
        ' unset key, falls into the last branch and becomes 5. Each branch redraws with
        ' drawCabinetLocal(0); state 1 leaves the display mode as it was and only turns edge
        ' drawing off.
        If renderStateID = 1 Then
            Model1.Rendered.ShowEdges = False
            ShowEdgeThickness = True

            renderStateID = 1
            drawCabinetLocal(0)
        ElseIf renderStateID = 2 Then
            Model1.Rendered.ShowEdges = True
            ShowEdgeThickness = False
            Model1.ActiveViewport.DisplayMode = displayType.Rendered
            renderStateID = 2
            drawCabinetLocal(0)
        ElseIf renderStateID = 3 Then
            Model1.ActiveViewport.DisplayMode = displayType.Flat
            ShowEdgeThickness = False
            renderStateID = 3
            drawCabinetLocal(0)
        ElseIf renderStateID = 4 Then
            Model1.ActiveViewport.DisplayMode = displayType.Rendered
            Model1.Rendered.ShowEdges = False
            ShowEdgeThickness = False
            renderStateID = 4
            drawCabinetLocal(0)
        Else
            Model1.Rendered.ShowEdges = False
            ShowEdgeThickness = False
            Model1.ActiveViewport.DisplayMode = displayType.Rendered
            renderStateID = 5
            drawCabinetLocal(0)
        End If

        writeLogFile("Datei laden")
        ' In partner mode the project address from before loading is restored when it starts with
        ' 000 or is nine characters with an underscore sixth, such as 12345_678; a fourth argument
        ' replaces it when it is nine characters and starts with 000 or has that underscore.
        If args.Length > 1 And startPelraTo Then
            writeLogFile(args(1))
            If File.Exists(args(1)) Then
                Dim ProjektANRSave As String = globalVars.ProjektAnschrift_Text
                changeVarsUI.loadTC3D(3)
                If ProjektANRSave.StartsWith("000") Or (ProjektANRSave.Length = 9 And Mid(ProjektANRSave, 6, 1) = "_") Then
                    globalVars.ProjektAnschrift_Text = ProjektANRSave
                    globalVars.nameProjectStr = globalVars.ProjektAnschrift_Text
                End If
                If args.Length > 3 Then
                    If args(3).Length = 9 And (args(3).StartsWith("000") Or Mid(args(3), 6, 1) = "_") Then
                        globalVars.ProjektAnschrift_Text = args(3)
                        globalVars.nameProjectStr = globalVars.ProjektAnschrift_Text
                    End If
                End If

            ElseIf File.Exists(globalVars.startFileName) Then
                ' Without a usable argument file the default start file loads with mode 2, the
                ' project address is cleared and the partner parameters are reread.
                changeVarsUI.loadTC3D(2)
                globalVars.ProjektAnschrift_Text = ""
                PelraToParameterLesen("", "", "", "", "", "")
            End If
        ElseIf args.Length > 1 Then
            writeLogFile(args(1))
            If File.Exists(args(1)) Then
                changeVarsUI.loadTC3D(3)
            ElseIf File.Exists(globalVars.startFileName) Then
                changeVarsUI.loadTC3D(2)
            End If
        ElseIf File.Exists(globalVars.startFileName) Then
            changeVarsUI.loadTC3D(2)
        End If
        ' The crash marker is set to 0 only after the project is loaded, so a crash during loading
        ' is also caught by the check above on the next start.
        INI.Schreiben("APPClosedOK", "State", "0", iniTelteDex)
        setColours()
        lastProjects()


        ' AmbientLight is a percentage of 255 and is skipped in box mode: Int(Val) drops decimals,
        ' the product is rounded into an Integer and clamped to 1..255. Example "50" gives 127.5,
        ' rounded to 128; "0" becomes 1; "150" is capped at 255.
        Dim ambientLight1 = INI.Lesen("Display", "AmbientLight", iniTelteDex)
        If ambientLight1 <> "" And Not globalVars.startBox Then
            Dim ambientLevel As Integer = Int(Val(ambientLight1)) / 100 * 255
            If ambientLevel <= 0 Then ambientLevel = 1
            If ambientLevel > 255 Then ambientLevel = 255
            ambientLight = Drawing.Color.FromArgb(255, ambientLevel, ambientLevel, ambientLevel)
        End If
        'end 27.07.21
        writeLogFile("Listen füllen")

        ListView1.Clear()
        ListView2.Clear()
        ImageList1.Images.Clear()
        ImageList2.Images.Clear()


        ' Partner mode can enlarge the material list: FontSizeMat sets a bold font size and
        ' imageSizeMat a square image size for both image lists; only whole numbers count, and 0
        ' or unset keeps the defaults.
        If startPelraTo Then
            Dim fsize2 As Single = Int(Val(INI.Lesen("PelraTo", "FontSizeMat", iniTelteDex)))
            If fsize2 > 0 Then
                Dim newBoldFont = New Drawing.Font(ListView1.Font.FontFamily, fsize2, FontStyle.Bold)
                ListView1.Font = newBoldFont
            End If
            Dim fsize As Single = Int(Val(INI.Lesen("PelraTo", "imageSizeMat", iniTelteDex)))
            If fsize > 0 Then
                Dim imageSize1 = New System.Drawing.Size(CInt(fsize), CInt(fsize))
                ListView1.SmallImageList.ImageSize = imageSize1
                ListView1.LargeImageList.ImageSize = imageSize1
            End If
        End If

        ' fillViewportMaterial and fillLibrary refill the lists and image lists cleared just
        ' above.
        fillViewportMaterial(Model1, True, True)
        fillLibrary()

        ComboBoxItem7.Items.Clear()
        ComboBoxItem7.Items.Add("")


        ' The connection combo starts with an empty entry, followed by each distinct non-empty
        ' name among connections whose connectionValidFrom is at most 10, in list order. Names
        ' seen so far are kept in a string as ";name;", so A, B, A gives "", A, B.
        Dim siConnected As List(Of cncConnections) = cabCNCConnectionList.Where(Function(a) a.connectionValidFrom <= 10).ToList()
        Dim siConnectedStr As String = ""

        For Each siSH In siConnected
            If InStr(siConnectedStr, ";" & siSH.connectionName & ";") = 0 And siSH.connectionName <> "" Then
                siConnectedStr = siConnectedStr & ";" & siSH.connectionName & ";"
                ComboBoxItem7.Items.Add(siSH.connectionName)
            End If
        Next

        'Connection Area anzeigen
        connAreaVisible = Val(INI.Lesen("Display", "ShowConnectionArea", iniTelteDex))
        ' connAreaVisible comes from ShowConnectionArea and is forced to 1 for two specific serial
        ' numbers.
        If serialNumberHTTP = "<SERIAL_NUMBER_1>" Or serialNumberHTTP = "<SERIAL_NUMBER_3>" Then
            connAreaVisible = 1
        End If

        ' A missing, non-numeric or zero pick radius becomes 20.
        pickRadius = Val(INI.Lesen("Display", "Pickradius", iniTelteDex))
        If pickRadius = 0 Then pickRadius = 20


        ComboBox2.Items.Clear()
        ' Export list names are read as Name1, Name2 and so on until the first empty one; a gap
        ' ends the list, so Name1, Name2 and Name4 give only the first two.
        Dim zPartlist As Integer = 1
        Dim zPartlistStr As String = INI.Lesen("Export", "Name" & zPartlist, iniTelteDex)
        While zPartlistStr <> ""
            ComboBox2.Items.Add(zPartlistStr)
            zPartlist = zPartlist + 1
            zPartlistStr = INI.Lesen("Export", "Name" & zPartlist, iniTelteDex)
        End While
        ' Optional list types get "1" written when their key is empty, so they are offered by
        ' default once their version gate passes; HHOS import starts off, with both of its keys at
        ' 0.
        If INI.Lesen("Partlist", "Schreiners Büro", iniTelteDex) = "" Then INI.Schreiben("Partlist", "Schreiners Büro", "1", iniTelteDex)
        If INI.Lesen("Partlist", "Schnittprofit_Nesting", iniTelteDex) = "" Then INI.Schreiben("Partlist", "Schnittprofit_Nesting", "1", iniTelteDex)
        If INI.Lesen("Partlist", "Triviso", iniTelteDex) = "" Then INI.Schreiben("Partlist", "Triviso", "1", iniTelteDex)
        If INI.Lesen("Partlist", "hey.kitchen", iniTelteDex) = "" Then INI.Schreiben("Partlist", "hey.kitchen", "1", iniTelteDex)
        If INI.Lesen("HHOS", "Import", iniTelteDex) = "" Then
            INI.Schreiben("HHOS", "Import", "0", iniTelteDex)
            INI.Schreiben("HHOS", "Bitmuster", "0", iniTelteDex)
        End If

        If File.Exists(Application.StartupPath & "\Stückliste_20XX.xlsm") Then
            ComboBox2.Items.Add("Stückliste_20XX")
        End If

        ' Each checkVersionOK gate, by its number, decides whether an entry may be added; the INI
        ' flag then decides per entry.
        If checkVersionOK(202110) Then
            If INI.Lesen("Partlist", "Schreiners Büro", iniTelteDex) = "1" Then
                ComboBox2.Items.Add("Schreiners Büro")
            End If
            If INI.Lesen("Partlist", "Schnittprofit_Nesting", iniTelteDex) = "1" Then
                ComboBox2.Items.Add("Schnittprofit_Nesting")
            End If
        End If

        ' An HHOS import value of 1 or 2 adds one entry: the Bitmuster variant when Bitmuster is
        ' 1, the plain one otherwise.
        If checkVersionOK(202115) And (INI.Lesen("HHOS", "Import", iniTelteDex) = "1" Or INI.Lesen("HHOS", "Import", iniTelteDex) = "2") Then
            If checkVersionOK(202115) And INI.Lesen("HHOS", "Bitmuster", iniTelteDex) = "1" Then
                ComboBox2.Items.Add("HHOSBitmuster")
            Else
                ComboBox2.Items.Add("HHOS")
            End If
        End If

        If startBox Then
            If INI.Lesen("Partlist", "HHOS_BOX", iniTelteDex) = "" Then INI.Schreiben("Partlist", "HHOS_BOX", "1", iniTelteDex)
            If INI.Lesen("Partlist", "HHOS_BOX", iniTelteDex) = "1" Then
                ComboBox2.Items.Add("HHOS_BOX")
            End If
        End If

        If checkVersionOK(202130) And INI.Lesen("Partlist", "Triviso", iniTelteDex) = "1" Then
            ComboBox2.Items.Add("Triviso")
        End If
        If checkVersionOK(202349) And INI.Lesen("Partlist", "hey.kitchen", iniTelteDex) = "1" Then
            ComboBox2.Items.Add("hey.kitchen")
        End If
        If checkVersionOK(202210) Then
            ' Materialschema 
            ComboBox2.Items.Add(useLanguage.Materialschema)
        End If


        ' A stored start list is applied unless it is the Materialschema entry; partner mode
        ' without one uses PelraTo/DefaultList.
        If INI.Lesen("Display", "PartlistStart", iniTelteDex) <> "" And INI.Lesen("Display", "PartlistStart", iniTelteDex) <> "Materialschema" Then
            ComboBox2.Text = INI.Lesen("Display", "PartlistStart", iniTelteDex)
        ElseIf startPelraTo Then
            ComboBox2.Text = INI.Lesen("PelraTo", "DefaultList", iniTelteDex)
        End If

        ' A stored sort start is applied unless it names a .tcMS file.
        If INI.Lesen("Display", "PartlistSortStart", iniTelteDex) <> "" And Not INI.Lesen("Display", "PartlistSortStart", iniTelteDex).ToUpper.EndsWith(".TCMS") Then
            ComboBoxEx4.Text = INI.Lesen("Display", "PartlistSortStart", iniTelteDex)
        End If

        ' Customer mode replaces the whole list with Standard and Materialschema; a go-only build
        ' that is not a points version keeps only TelteDex_Go.
        If startPelraToCustomer Then
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("Standard")
            ComboBox2.Items.Add(useLanguage.Materialschema)
            ComboBox2.Text = "Standard"
            Button1.Visible = False
        ElseIf goOnly And Not isPointsVersion Then
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("TelteDex_Go")
            ComboBox2.Text = "TelteDex_Go"
        End If

        ' Automatic version checks stay on unless AutoCheck is exactly "0".
        If INI.Lesen("Version", "AutoCheck", iniTelteDex) = "0" Then
            CheckBoxItem46.Checked = False
        Else
            CheckBoxItem46.Checked = True
        End If

        writeLogFile("Button2")

        ' ButtonX2 sits at the top right of the model view, ButtonX6 at its bottom right and
        ' ButtonX8 directly above ButtonX6. When Label1 is visible both move up so that ButtonX6
        ' ends 3 px above it.
        ButtonX2.Left = Model1.Left + Model1.Width - ButtonX2.Width
        ButtonX2.Top = Model1.Top
        ButtonX2.Text = ButtonDatenExport & "<<<<<" '"Datei exportieren  <<<<<"

        ButtonX8.Left = Model1.Left + Model1.Width - ButtonX8.Width
        ButtonX8.Top = Model1.Top + Model1.Height - ButtonX6.Height - ButtonX8.Height
        ButtonX8.Text = ButtonItems & "<<<<<"


        ButtonX6.Left = Model1.Left + Model1.Width - ButtonX6.Width
        ButtonX6.Top = Model1.Top + Model1.Height - ButtonX6.Height
        ButtonX6.Text = ButtonDatenBib & "<<<<<"
        If Label1.Visible Then
            ButtonX6.Top = Label1.Top - ButtonX6.Height - 3
            ButtonX8.Top = Label1.Top - ButtonX6.Height - ButtonX8.Height - 3
        End If

        ' Offline shows zero points without asking the server; online, getNoOfExports runs before
        ' currentPoints is shown.
        If isConnectedToInternet Then
            getNoOfExports()
            ButtonItem23.Text = currentPoints & vbCrLf & "BrararioPOINTS"
        Else
            ButtonItem23.Text = "Offline. 0 BrararioPOINTS"
        End If
        If Not isPointsVersion Then
            ButtonItem22.Visible = False
            ButtonItem23.Visible = False
        End If

        Dim lightsStr As String = INI.Lesen("Light", "String", iniTelteDex)
        setLights(lightsStr)

        Model1.SelectionColor = Color.GreenYellow
        writeLogFile("Ausblenden")
        'Ausblenden

        ListView2.Visible = False
        LabelX12.Visible = False
        LabelX13.Visible = False
        LabelX14.Visible = False
        LabelX15.Visible = False
        LabelX16.Visible = False
        LabelX17.Visible = False
        TextBoxX14.Visible = False
        TextBoxX15.Visible = False
        TextBoxX16.Visible = False
        TextBoxX17.Visible = False
        TextBoxX18.Visible = False
        TextBoxX19.Visible = False
        LabelX3.Visible = False
        ' LabelX3 appears only in the points version while no layout is chosen in ComboBox2.
        If (ComboBox2.Text = "" Or ComboBox2.Text = "Layout wählen...") And isPointsVersion Then
            LabelX3.Visible = True
        End If

        ' Button1, Button2, LabelX1 and LabelX11 stay hidden in the top-kitchen version, in line
        ' with the hiding done earlier for that version.
        If Not isTopKitchenVersion Then
            Button1.Visible = True
        End If
        If Not isTopKitchenVersion Then
            Button2.Visible = True
        End If
        Button3.Visible = True
        Button4.Visible = True
        Button5.Visible = True
        Button6.Visible = True
        ComboBox2.Visible = True
        If Not isTopKitchenVersion Then
            LabelX1.Visible = True
        End If
        If Not isTopKitchenVersion Then
            LabelX11.Visible = True
        End If

        ' The compact switch style (14 px high, 8 pt font) applies with gate 202438 or in partner
        ' mode; in partner mode SwitchButtonItem1 shows "Beschlag" in both states.
        If checkVersionOK(202438) Or startPelraTo Then  'check for new translation  
            SwitchButtonItem1.ButtonHeight = 14
            Dim fsize As Single = 8
            If fsize > 0 Then
                Dim newFont = New Drawing.Font(SwitchButtonItem1.SwitchFont.FontFamily, fsize, FontStyle.Regular)
                SwitchButtonItem1.SwitchFont = newFont
            End If
            SwitchButtonItem1.Visible = True
            SwitchButtonItem2.Visible = True

            SwitchButtonItem1.OffText = "Off"
            If startPelraTo Then
                SwitchButtonItem1.Text = ""
                SwitchButtonItem1.OffText = "Beschlag"
                SwitchButtonItem1.OnText = "Beschlag"
                SwitchButtonItem1.SwitchWidth = 15
                SwitchButtonItem1.Refresh()
            End If
        Else
            SwitchButtonItem1.Visible = False
            SwitchButtonItem2.Visible = False
        End If
        ' SwitchButtonItem1 starts on, except in partner mode or with Standard/SaveTime = 1.
        SwitchButtonItem1.Value = True
        If startPelraTo Or INI.Lesen("Standard", "SaveTime", iniTelteDex) = "1" Then SwitchButtonItem1.Value = False
        If checkVersionOK(202126) Then
            TextBoxItem98.Caption = useLanguage.abstand & " X"
            TextBoxItem127.Visible = True
        End If
        If checkVersionOK(202142) Then 'check for new translation 
            If Not startPelraTo Then ButtonItem49.Text = "X" 'Weinkreuz
            ButtonItem49.Visible = True
        End If
        If checkVersionOK(202234) Then
            Button10.Visible = True
            ' ComboBox2 is narrowed by Button10's width and Button10 is placed 2 px to its right,
            ' so the pair fits the original width plus that gap.
            ComboBox2.Width = ComboBox2.Width - Button10.Width - 0
            Button10.Left = ComboBox2.Left + ComboBox2.Width + 2
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        End If
        If checkVersionOK(202952) Then
            If Not startPelraTo Then CheckBoxX6.Visible = True
        End If
        If checkVersionOK(202210) And Not startBox Then
            Button9.Left = ComboBox1.Left + ComboBox1.Width + 20
            Button9.Visible = True
        End If
        If checkVersionOK(202147) Then 'Halbschuhschrank
            CheckBoxItem100.Visible = True
            CheckBoxItem101.Visible = True
            ComboBoxItem29.Visible = True 'SCHUHSCHRANK
        End If

        If Today.Day = 1 And Today.Month = 4 And Today.Year = 2025 Then
            ButtonItem329.Visible = True
        End If
        ' Printing and display defaults are written only for empty keys, so values already set are
        ' kept.
        If checkVersionOK(202234) Then
            If INI.Lesen("Hotline", "PSS", iniTelteDex) <> "1" Then
                ButtonItem272.Visible = True 'Update Suche
            End If
            If File.Exists(Application.StartupPath & "\UpdateTC.exe") Or File.Exists(Application.StartupPath & "\UpdateM3.exe") Then
                ButtonItem280.Visible = True 'Update Download
            End If
            TextBoxX20.Visible = True
            ButtonX7.Visible = True
            ButtonX7.Text = ButtonItem223.Text '"Zielrechner kontaktieren"
            CheckBoxItem109.Visible = True
            CheckBoxItem109.Text = useLanguage.nameAnLRAusrichten
            CheckBoxItem111.Visible = True
            CheckBoxItem111.Text = useLanguage.nameDurchgangsverbinderLanguage
            If INI.Lesen("Printing", "BmpPosX", iniTelteDex) = "" Then INI.Schreiben("Printing", "BmpPosX", "100", iniTelteDex)
            If INI.Lesen("Printing", "BmpPosy", iniTelteDex) = "" Then INI.Schreiben("Printing", "BmpPosY", "120", iniTelteDex)
            If INI.Lesen("Printing", "LogoPosX", iniTelteDex) = "" Then INI.Schreiben("Printing", "LogoPosX", "100", iniTelteDex)
            If INI.Lesen("Printing", "LogoFile", iniTelteDex) = "" Then INI.Schreiben("Printing", "LogoFile", Application.StartupPath & "\hotline.bmp", iniTelteDex)
            If INI.Lesen("Printing", "LogoPosY", iniTelteDex) = "" Then INI.Schreiben("Printing", "LogoPosY", "20", iniTelteDex)
            If INI.Lesen("Printing", "LogoSizeX", iniTelteDex) = "" Then INI.Schreiben("Printing", "LogoSizeX", "200", iniTelteDex)
            If INI.Lesen("Printing", "LogoSizeY", iniTelteDex) = "" Then INI.Schreiben("Printing", "LogoSizeY", "60", iniTelteDex)
            If INI.Lesen("Printing", "CustomerPosX", iniTelteDex) = "" Then INI.Schreiben("Printing", "CustomerPosX", "350", iniTelteDex)
            If INI.Lesen("Printing", "CustomerPosY", iniTelteDex) = "" Then INI.Schreiben("Printing", "CustomerPosY", "20", iniTelteDex)
            If INI.Lesen("Printing", "InfoPosX", iniTelteDex) = "" Then INI.Schreiben("Printing", "InfoPosX", "350", iniTelteDex)
            If INI.Lesen("Printing", "InfoPosY", iniTelteDex) = "" Then INI.Schreiben("Printing", "InfoPosY", "50", iniTelteDex)
            If INI.Lesen("Printing", "DisclaimerPosX", iniTelteDex) = "" Then INI.Schreiben("Printing", "DisclaimerPosX", "350", iniTelteDex)
            If INI.Lesen("Printing", "DisclaimerPosY", iniTelteDex) = "" Then INI.Schreiben("Printing", "DisclaimerPosY", "80", iniTelteDex)
            If INI.Lesen("Printing", "DisclaimerText", iniTelteDex) = "" Then INI.Schreiben("Printing", "DisclaimerText", "Disclaimer", iniTelteDex)
            CheckBoxItem105.Visible = True
            TextBoxItem129.Visible = True
            TextBoxItem130.Visible = True
            TextBoxItem131.Visible = True
            TextBoxItem132.Visible = True
            TextBoxItem129.Text = valFromStringAsString(TextBoxItem129.Text, 0)
            TextBoxItem130.Text = valFromStringAsString(TextBoxItem130.Text, 0)
            TextBoxItem131.Text = valFromStringAsString(TextBoxItem131.Text, 0)
            TextBoxItem132.Text = valFromStringAsString(TextBoxItem132.Text, 0)
            CheckBoxItem110.Visible = True
            ' An external planner path comes from OBJ/PCON or a fixed default install path; its
            ' button appears only when that file exists.
            pconPath = INI.Lesen("OBJ", "PCON", iniTelteDex)
            If pconPath = "" Then pconPath = "C:\Program Files\EasternGraphics\pCon.planner STD\bin\planner.exe"
            If File.Exists(pconPath) Then
                ButtonItem172.Text = "pCon.planner"
                ButtonItem172.Visible = True
            End If
            If INI.Lesen("Display", "Antialiasing", iniTelteDex) = "" Then INI.Schreiben("Display", "Antialiasing", "1", iniTelteDex)
            If INI.Lesen("Display", "HWAcceleration", iniTelteDex) = "" Then INI.Schreiben("Display", "HWAcceleration", "1", iniTelteDex)
            If INI.Lesen("Display", "DirectX", iniTelteDex) = "" Then INI.Schreiben("Display", "DirectX", "0", iniTelteDex)

        End If
        If checkVersionOK(202305) Then
            If INI.Lesen("Printing", "TextHeight1", iniTelteDex) = "" Then INI.Schreiben("Printing", "TextHeight1", "30", iniTelteDex)
            If INI.Lesen("Printing", "TextHeight2", iniTelteDex) = "" Then INI.Schreiben("Printing", "TextHeight2", "8", iniTelteDex)
            If INI.Lesen("Printing", "TextHeight3", iniTelteDex) = "" Then INI.Schreiben("Printing", "TextHeight3", "30", iniTelteDex)
            If INI.Lesen("Printing", "TextID", iniTelteDex) = "" Then INI.Schreiben("Printing", "TextID", "0", iniTelteDex)
            If INI.Lesen("Printing", "TextDistColumn", iniTelteDex) = "" Then INI.Schreiben("Printing", "TextDistColumn", "100", iniTelteDex)
            If INI.Lesen("Display", "SelectText", iniTelteDex) = "" Then INI.Schreiben("Display", "SelectText", "1", iniTelteDex)
            If INI.Lesen("Display", "Dimensions", iniTelteDex) = "" Then INI.Schreiben("Display", "Dimensions", "100", iniTelteDex)
            If INI.Lesen("Display", "InteriorDimensions", iniTelteDex) = "" Then INI.Schreiben("Display", "InteriorDimensions", "33", iniTelteDex)
            RadialMenuMirrorCab.Visible = True
        End If

        If checkVersionOK(202316) Then
            ButtonItem285.Visible = True
            TextBoxItem133.Visible = True
            TextBoxItem134.Visible = True
            CheckBoxItem112.Visible = True
        End If
        If checkVersionOK(202349) Then
            ButtonItem286.Visible = True
            ButtonItem286.Text = ButtonItem6.Text & " sync"
            ' The items file is loaded and ButtonX8 shown only when ItemsInSchrank.csv exists in
            ' the Items folder.
            Dim itemsInSchrank = Application.StartupPath & "\Items\ItemsInSchrank.csv"
            If File.Exists(itemsInSchrank) Then
                ButtonX8.Visible = True
                loadItems(itemsInSchrank)
            End If
        End If

        ' Outside partner mode the attribute combo is filled from Materialschema.ini: each line
        ' starting with Attribut adds the text after its last "=", once. Example: Attribut1=Farbe
        ' and Attribut2=Farbe add Farbe a single time.
        If checkVersionOK(202410) And Not startPelraTo Then  'check for new translation 
            If File.Exists(matSchemaPath & "\Materialschema.ini") Then
                Dim textfile = New StreamReader(matSchemaPath & "\Materialschema.ini", System.Text.Encoding.Default)
                Dim LineString As String = ""
                Dim attribT As String = "Attribut"
                Dim attribArr As String = ""
                While Not textfile.EndOfStream
                    LineString = Trim(textfile.ReadLine)
                    If LineString.StartsWith(attribT) Then
                        Dim objectArr As String() = Strings.Split(LineString, "=")
                        If Not (";" & attribArr & ";").Contains(";" & objectArr.Last & ";") Then
                            attribArr &= ";" & objectArr.Last
                            ComboBoxItem30.Items.Add(objectArr.Last)
                        End If
                    End If
                End While
                textfile.Dispose()
                textfile = Nothing
            End If
            TextBoxItem135.Visible = True
            TextBoxItem136.Visible = True
        ElseIf startPelraTo Then
            ' In partner mode the combo lists the .tcMS files in the material-schema folder, with
            ' the folder prefix removed so only file names show.
            ComboBoxItem30.Items.Clear()
            ComboBoxItem30.Text = ""
            Dim currentDir = Dir(matSchemaPath, FileAttribute.Normal)
            Dim currentDirFiles = IO.Directory.GetFiles(matSchemaPath, "*.tcMS")
            For Each schemaFile In currentDirFiles
                ComboBoxItem30.Items.Add(Replace(schemaFile, matSchemaPath & "\", ""))
            Next

        Else
            ComboBoxItem30.Visible = False
        End If

        If checkVersionOK(202428) Then  'check for new translation 
            If Not useYellow And Not useBrown Then ButtonItem287.Image = My.Resources.nTC48_214
            ButtonItem287.Visible = True
            ComboBoxItem31.Visible = True
            ' Drawer names are probed for Name1 to Name100 in the drawer INI; unlike the export
            ' list, empty numbers are skipped and later ones are still read.
            For z As Integer = 1 To 100
                If INI.Lesen("DrawerNameFront", "Name" & z, drawerINI) <> "" Then
                    ComboBoxItem31.Items.Add(INI.Lesen("DrawerNameFront", "Name" & z, drawerINI))
                End If
            Next z

            ComboBoxItem32.Visible = True
            'Schubkasteninterior
            For z As Integer = 1 To 100
                If INI.Lesen("DrawerNameInterior", "Name" & z, drawerINI) <> "" Then
                    ComboBoxItem32.Items.Add(INI.Lesen("DrawerNameInterior", "Name" & z, drawerINI))
                End If
            Next z

            ComboBoxItem33.Visible = True
        End If
        'TelteDex Vorputz
        LabelItem10.Visible = True
        ComboBoxItem10.Visible = True

        If checkVersionOK(202438) Then
            If INI.Lesen("Display", "2DPlan", iniTelteDex) = "1" Then ButtonItem288.Visible = True
            TextBoxItem140.Visible = True
            TextBoxItem141.Visible = True
            ' A FontSize above 0 (whole numbers only) sets a bold font for TextBoxX8 and LabelX4;
            ' partner mode also colours LabelX4 red.
            Dim fsize As Single = Int(Val(INI.Lesen("Display", "FontSize", iniTelteDex)))
            If fsize > 0 Then
                Dim newBoldFont = New Drawing.Font(Me.Font.FontFamily, fsize, FontStyle.Bold)
                TextBoxX8.Font = newBoldFont
                LabelX4.Font = newBoldFont
                If startPelraTo Then LabelX4.ForeColor = System.Drawing.Color.Red
            End If
            CheckBoxItem121.Visible = True
            CheckBoxItem121.Text = useLanguage.passingThrough
            LabelX18.Visible = True
            LabelX19.Visible = True
            TextBoxX22.Visible = True
            TextBoxX23.Visible = True
            ' The same chaining as in partner mode, so both paths end with the same label and box
            ' positions.
            LabelX18.Left = TextBoxX13.Left + TextBoxX13.Width + 40
            TextBoxX22.Left = LabelX18.Left + LabelX18.Width + 10
            LabelX19.Left = TextBoxX22.Left + TextBoxX22.Width + 40
            TextBoxX23.Left = LabelX19.Left + LabelX19.Width + 10
        End If

        If checkVersionOK(202522) Then
            ButtonItem291.Visible = True
            ButtonItem292.Visible = True
            ButtonItem293.Visible = True
        End If
        If checkVersionOK(202511) Then
            ButtonItem288.Visible = True
        End If
        If checkVersionOK(202533) Then
            CheckBoxItem122.Visible = True ' für Auswerferschublade
            ButtonItem223.Text = "TRUNBOT"
            ButtonItem249.Text = "TRUNBOT"
            ButtonItem249.ForeColor = Color.AliceBlue
            CheckBoxItem123.Visible = True ' für Ausrichten von BHPWR an Boden und keine mittige Platzierung
            CheckBoxItem124.Visible = True ' für Ausrichten von BHPWR an Boden und keine mittige Platzierung
        End If

        If checkVersionOK(202604) And Not startPelraTo Then
            ButtonItem330.Visible = True
            ButtonItem330.Text = "KI Rendering (" & currentAICredits & "/100)"
        End If
        If checkVersionOK(202619) And Not startPelraTo Then
            ComboBox3.Visible = False
        End If

        CheckBoxX4.Text = useLanguage.PartDisplayPartlistLanguage

        ' The rough-cut allowances come from BrararioOPT.ini and change only when set.
        Dim varAddGZ As String = INI.Lesen("OPT", "ZugabeF1", Application.StartupPath & "\BrararioOPT.ini")
        ' These values come from BrararioOPT.ini in the program folder, not from iniTelteDex, and
        ' pass through valFromString.
        If varAddGZ <> "" Then
            addGrobZuschnitt = valFromString(varAddGZ)
        End If
        Dim varAddGZ1 As String = INI.Lesen("OPT", "ZugabeF2", Application.StartupPath & "\BrararioOPT.ini")
        If varAddGZ1 <> "" Then
            addGrobZuschnitt1 = valFromString(varAddGZ1)
        End If

        ' An empty replaceDash gets "-" as its default.
        If INI.Lesen("Partlist", "replaceDash", iniTelteDex) = "" And INI.Lesen("Partlist", "replaceDash", iniTelteDex) <> "-" Then
            INI.Schreiben("Partlist", "replaceDash", "-", iniTelteDex)
        End If


        ' getINIVals runs again because many keys were filled with defaults or merged since its
        ' first call.
        getINIVals()
        fillHeyKitchenVals()

        If isLight Then initLight()

        ' The Load event handlers run inside this call, after all of the set-up above and while
        ' justStarting is still True; justStarting is cleared only afterwards.
        MyBase.OnLoad(e)    ' Safe call the Form Onload event.
        writeLogFile("Fertig")
        justStarting = False

        ButtonItem101.Image = My.Resources.TC48_18
        ' The yellow scheme uses its own icon for ButtonItem101.
        If useYellow Then
            ButtonItem101.Image = My.Resources.Icon_23
        End If


        ' Partner-mode changes after the Load event: sort choices 6 and 7 are appended to
        ' ComboBoxEx4, CheckBoxItem40 is hidden but checked, and the drawer tooltips come from the
        ' language data.
        If startPelraTo Then
            ButtonItem330.Visible = False
            RadialMenuExport.Tooltip = "Schrank auflösen"
            ButtonItem97.Visible = False ''Einzelteile
            ButtonItem251.Visible = False
            ComboBoxItem21.Visible = False
            LabelItem24.Visible = False
            ComboBoxEx4.Items.Add("6 - Einzelteile")
            ComboBoxEx4.Items.Add("7 - Korpusteile")
            CheckBoxItem53.Visible = False
            CheckBoxItem106.Visible = False
            CheckBoxItem107.Visible = False
            CheckBoxItem16.Visible = False
            LabelItem14.Visible = False
            LabelItem15.Visible = False
            TextBoxItem56.Visible = False
            TextBoxItem57.Visible = False
            colorNoEdge = System.Drawing.Color.FromArgb(255, 207, 179, 133)
            ButtonItem216.Text = "www.partner.example"
            ButtonItem23.Text = "Versionshistorie"
            ButtonItem23.Visible = True
            CheckBoxItem40.Visible = False
            CheckBoxItem40.Checked = True
            TextBoxItem5.Tooltip = useLanguage.SettingsFrontText_DrawerDepthHilfe0
            TextBoxItem6.Tooltip = useLanguage.SettingsFrontText_DrawerHeightHilfe0
            TextBoxItem7.Tooltip = useLanguage.SettingsFrontText_DrawerHeightHilfe0
            TextBoxItem126.Tooltip = useLanguage.SettingsFrontText_DrawerDepthHilfe0

            Dim workString As String = ""
            Dim workStringName As String = ""
            Dim m3Help As String = m3HilfeINIsStr
            ' Tutorial entries NameA to NameT map in order to fixed buttons; an entry with text
            ' shows its button with that caption, an empty one hides it.
            If File.Exists(m3Help) Then
                workString = INI.Lesen("Tutorials", "NameA", m3Help) : If workString <> "" Then : ButtonItem214.Visible = True : ButtonItem214.Text = workString : Else : ButtonItem214.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameB", m3Help) : If workString <> "" Then : ButtonItem220.Visible = True : ButtonItem220.Text = workString : Else : ButtonItem220.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameC", m3Help) : If workString <> "" Then : ButtonItem219.Visible = True : ButtonItem219.Text = workString : Else : ButtonItem219.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameD", m3Help) : If workString <> "" Then : ButtonItem221.Visible = True : ButtonItem221.Text = workString : Else : ButtonItem221.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameE", m3Help) : If workString <> "" Then : ButtonItem250.Visible = True : ButtonItem250.Text = workString : Else : ButtonItem250.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameF", m3Help) : If workString <> "" Then : ButtonItem314.Visible = True : ButtonItem314.Text = workString : Else : ButtonItem314.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameG", m3Help) : If workString <> "" Then : ButtonItem315.Visible = True : ButtonItem315.Text = workString : Else : ButtonItem315.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameH", m3Help) : If workString <> "" Then : ButtonItem316.Visible = True : ButtonItem316.Text = workString : Else : ButtonItem316.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameI", m3Help) : If workString <> "" Then : ButtonItem317.Visible = True : ButtonItem317.Text = workString : Else : ButtonItem317.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameJ", m3Help) : If workString <> "" Then : ButtonItem318.Visible = True : ButtonItem318.Text = workString : Else : ButtonItem318.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameK", m3Help) : If workString <> "" Then : ButtonItem319.Visible = True : ButtonItem319.Text = workString : Else : ButtonItem319.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameL", m3Help) : If workString <> "" Then : ButtonItem320.Visible = True : ButtonItem320.Text = workString : Else : ButtonItem320.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameM", m3Help) : If workString <> "" Then : ButtonItem321.Visible = True : ButtonItem321.Text = workString : Else : ButtonItem321.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameN", m3Help) : If workString <> "" Then : ButtonItem322.Visible = True : ButtonItem322.Text = workString : Else : ButtonItem322.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameO", m3Help) : If workString <> "" Then : ButtonItem323.Visible = True : ButtonItem323.Text = workString : Else : ButtonItem323.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameP", m3Help) : If workString <> "" Then : ButtonItem324.Visible = True : ButtonItem324.Text = workString : Else : ButtonItem324.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameQ", m3Help) : If workString <> "" Then : ButtonItem325.Visible = True : ButtonItem325.Text = workString : Else : ButtonItem325.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameR", m3Help) : If workString <> "" Then : ButtonItem326.Visible = True : ButtonItem326.Text = workString : Else : ButtonItem326.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameS", m3Help) : If workString <> "" Then : ButtonItem327.Visible = True : ButtonItem327.Text = workString : Else : ButtonItem327.Visible = False : End If
                workString = INI.Lesen("Tutorials", "NameT", m3Help) : If workString <> "" Then : ButtonItem328.Visible = True : ButtonItem328.Text = workString : Else : ButtonItem328.Visible = False : End If

                ' Manual entries docA to docT give a document path, with $INSTPATH$ replaced by
                ' the program folder, kept in the button tooltip, and a caption from the matching
                ' Name key; an empty path leaves the button's visibility as it was, unlike the
                ' tutorial buttons.
                workString = INI.Lesen("Handbuch", "docA", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docAName", m3Help) : If workString <> "" Then : ButtonItem294.Visible = True : ButtonItem294.Tooltip = workString : ButtonItem294.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docB", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docBName", m3Help) : If workString <> "" Then : ButtonItem295.Visible = True : ButtonItem295.Tooltip = workString : ButtonItem295.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docC", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docCName", m3Help) : If workString <> "" Then : ButtonItem296.Visible = True : ButtonItem296.Tooltip = workString : ButtonItem296.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docD", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docDName", m3Help) : If workString <> "" Then : ButtonItem297.Visible = True : ButtonItem297.Tooltip = workString : ButtonItem297.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docE", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docEName", m3Help) : If workString <> "" Then : ButtonItem298.Visible = True : ButtonItem298.Tooltip = workString : ButtonItem298.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docF", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docFName", m3Help) : If workString <> "" Then : ButtonItem299.Visible = True : ButtonItem299.Tooltip = workString : ButtonItem299.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docG", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docGName", m3Help) : If workString <> "" Then : ButtonItem300.Visible = True : ButtonItem300.Tooltip = workString : ButtonItem300.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docH", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docHName", m3Help) : If workString <> "" Then : ButtonItem301.Visible = True : ButtonItem301.Tooltip = workString : ButtonItem301.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docI", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docIName", m3Help) : If workString <> "" Then : ButtonItem302.Visible = True : ButtonItem302.Tooltip = workString : ButtonItem302.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docJ", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docJName", m3Help) : If workString <> "" Then : ButtonItem303.Visible = True : ButtonItem303.Tooltip = workString : ButtonItem303.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docK", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docKName", m3Help) : If workString <> "" Then : ButtonItem304.Visible = True : ButtonItem304.Tooltip = workString : ButtonItem304.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docL", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docLName", m3Help) : If workString <> "" Then : ButtonItem305.Visible = True : ButtonItem305.Tooltip = workString : ButtonItem305.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docM", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docMName", m3Help) : If workString <> "" Then : ButtonItem306.Visible = True : ButtonItem306.Tooltip = workString : ButtonItem306.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docN", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docNName", m3Help) : If workString <> "" Then : ButtonItem307.Visible = True : ButtonItem307.Tooltip = workString : ButtonItem307.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docO", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docOName", m3Help) : If workString <> "" Then : ButtonItem308.Visible = True : ButtonItem308.Tooltip = workString : ButtonItem308.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docP", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docPName", m3Help) : If workString <> "" Then : ButtonItem309.Visible = True : ButtonItem309.Tooltip = workString : ButtonItem309.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docQ", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docQName", m3Help) : If workString <> "" Then : ButtonItem310.Visible = True : ButtonItem310.Tooltip = workString : ButtonItem310.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docR", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docRName", m3Help) : If workString <> "" Then : ButtonItem311.Visible = True : ButtonItem311.Tooltip = workString : ButtonItem311.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docS", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docSName", m3Help) : If workString <> "" Then : ButtonItem312.Visible = True : ButtonItem312.Tooltip = workString : ButtonItem312.Text = workStringName : End If
                workString = INI.Lesen("Handbuch", "docT", m3Help) : workString = Replace(workString, "$INSTPATH$", Application.StartupPath) : workStringName = INI.Lesen("Handbuch", "docTName", m3Help) : If workString <> "" Then : ButtonItem313.Visible = True : ButtonItem313.Tooltip = workString : ButtonItem313.Text = workStringName : End If

            End If

            'Projektpfad
            If args.Length = 2 Then
                ' With exactly two arguments, the working directory is rebuilt from args(1) up to
                ' and including its first folder named TCX in any case, or the whole path if there
                ' is none. Example: D:\Jobs\P1\TCX\Plan\a.tc3d gives D:\Jobs\P1\TCX.
                Dim pname As String() = Strings.Split(args(1), "\")
                globalVars.Arbeitsverzeichnis_Text = pname(0)
                For iz = 1 To pname.Length - 1
                    If pname(iz).ToUpper <> "TCX" Then
                        globalVars.Arbeitsverzeichnis_Text &= "\" & pname(iz)
                    Else
                        globalVars.Arbeitsverzeichnis_Text &= "\" & pname(iz)
                        Exit For
                    End If
                Next
            End If

            ' A non-empty FHilfe text is shown in Label1 at the bottom left of the model view, and
            ' the slider, the check box and both side buttons move up to sit 3 px above it.
            If INI.Lesen("PelraTo", "FHilfe", iniTelteDex) <> "" Then
                Label1.Visible = True
                Label1.Text = INI.Lesen("PelraTo", "FHilfe", iniTelteDex)
                Label1.Left = 3
                Label1.Top = Model1.Top + Model1.Height - Label1.Height - 3
                Slider1.Top = Label1.Top - Slider1.Height - 3
                CheckBoxX4.Top = Label1.Top - CheckBoxX4.Height - 3
                ButtonX6.Top = Label1.Top - ButtonX6.Height - 3
                ButtonX8.Top = Label1.Top - ButtonX6.Height - ButtonX8.Height - 3
            End If

            ' Both connection combos are reset to an empty entry plus two fixed choices.
            ComboBoxItem24.Items.Clear()
            ComboBoxItem24.Items.Add("")
            ComboBoxItem24.Items.Add("Dübel und Minifix")
            ComboBoxItem24.Items.Add("Dübel und Minifix ohne Rand")
            ComboBoxItem25.Items.Clear()
            ComboBoxItem25.Items.Add("")
            ComboBoxItem25.Items.Add("Dübel und Minifix")
            ComboBoxItem25.Items.Add("Dübel und Minifix ohne Rand")

            If INI.Lesen("PelraTo", "DummyName", iniTelteDex) <> "" Then
                m3DummyStr = INI.Lesen("PelraTo", "DummyName", iniTelteDex)
            End If

        End If

        ' Customer mode hides most editing, export, import and settings controls; some items are
        ' set more than once, such as ButtonItem129 and ButtonItem133 turned on again and
        ' ComboBoxItem29 shown then hidden, and the last assignment wins.
        If startPelraToCustomer Then
            ButtonItem248.Visible = False
            ButtonItem97.Visible = False ''Einzelteile
            Button1.Visible = False
            Button2.Visible = True
            Button3.Visible = False
            Button4.Visible = False
            Button5.Visible = False
            Button6.Visible = False
            LabelX11.Visible = False
            SwitchButtonItem2.Visible = False
            ButtonX1.Visible = False
            MetroTabItem5.Visible = False
            LabelX19.Visible = False
            TextBoxX23.Visible = False
            CheckBoxItem111.Visible = False 'DurchgangsverbinderLanguage
            CheckBoxItem111.Checked = True 'DurchgangsverbinderLanguage
            ' cabUseDurchgangsverbinder is forced to 1 in the active parameter set and the check
            ' box mirrors it; integer 1 as a CheckState is Checked.
            cabParameterList(cabParameterActive).cabUseDurchgangsverbinder = 1
            CheckBoxItem111.CheckState = cabParameterList(cabParameterActive).cabUseDurchgangsverbinder
            ButtonItem176.Visible = True 'Kopie
            ButtonItem230.Visible = False 'Projekt Download
            ButtonItem285.Visible = False 'Projekt Download with Link
            ButtonItem210.Visible = True 'Hilfe
            ButtonItem210.Text = "Hilfe"
            ButtonItem210.Image = ButtonItem102.Image
            ButtonImportAPP.Visible = False
            ButtonItem177.Visible = False 'Import
            ButtonItem172.Visible = False
            ButtonItem290.Visible = False
            ButtonItem246.Visible = False
            ButtonItem280.Visible = False
            ButtonItem22.Visible = True
            ButtonItem22.Text = "Bestellen"
            ButtonItem51.Visible = False
            ButtonItem49.Visible = False
            ButtonItem125.Visible = False
            ButtonItem241.Visible = False
            ButtonItem153.Visible = False
            ButtonItem231.Visible = False
            ButtonItem154.Visible = False
            ButtonItem186.Visible = False
            ButtonItem195.Visible = False
            ButtonItem52.Visible = False
            ButtonItem127.Visible = False
            ButtonItem242.Visible = False
            ButtonItem128.Visible = False
            ButtonItem129.Visible = False
            ButtonItem251.Visible = False
            ButtonItem130.Visible = False
            ButtonItem131.Visible = False
            ButtonItem132.Visible = False
            ButtonItem243.Visible = False
            ButtonItem133.Visible = False
            ButtonItem252.Visible = False
            ButtonItem201.Visible = False
            ButtonItem175.Visible = False
            ButtonItem126.Visible = False
            CheckBoxItem46.Visible = False
            CheckBoxItem41.Visible = False
            CheckBoxItem42.Visible = False
            CheckBoxItem105.Visible = False
            TextBoxItem75.Visible = False
            TextBoxItem96.Visible = False
            TextBoxItem97.Visible = False
            TextBoxItem98.Visible = False
            TextBoxItem127.Visible = False
            TextBoxItem129.Visible = False
            TextBoxItem130.Visible = False
            TextBoxItem131.Visible = False
            TextBoxItem132.Visible = False
            LabelItem25.Visible = False
            CheckBoxX5.Visible = False
            CheckBoxX7.Visible = False
            LabelItem2.Text = "Schubkasten"
            ComboBoxItem30.Visible = False
            ComboBoxItem33.Visible = False
            ComboBoxItem32.Visible = False
            ButtonItem129.Visible = True
            ComboBoxItem22.Visible = False
            ComboBoxItem31.Visible = False
            ComboBoxItem29.Visible = True
            ButtonItem133.Visible = True
            CheckBoxX6.Visible = False
            ButtonItem222.Visible = False
            ButtonItem223.Visible = False 'Zielrechner kontakieren
            ButtonItem272.Visible = False
            ButtonItem218.Text = "Fernwartung"
            ComboBoxItem22.Visible = False
            ComboBoxItem29.Visible = False
            LabelItem20.Visible = False
            ButtonItem243.Visible = False
            ButtonItem50.Visible = False
            ButtonItem262.Visible = False
        End If
        LabelItem45.Text = nameRail

        ' The closing entry is written with the flag raised, like the first one.
        writeLogFileYN = 1
        writeLogFile("Ende")
        writeLogFileYN = 0


    End Sub


End Class
