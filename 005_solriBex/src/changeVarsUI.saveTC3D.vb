' Saves the current room, its cabinets and the shared material and CNC lists to a .tc3d file, and
' writes related side files and settings. saveTC3D first picks a target path from saveStandard and
' the startPelraToCustomer and startPelraTo flags: a fixed start file, the last file, a temp file,
' or a path from a save dialog whose proposed name each branch builds differently. It then copies
' global room values, cabinet lists and catalog lists into a DataModel, wraps it in a Session and
' saves only if a path was chosen. After saving, follow-up work depends on cabID and flags: check
' strings, library previews, a shop dialog with upload, autosave text and image files, or
' start-file defaults.
Imports System.IO
Imports devDept.Eyeshot

Partial Public Module changeVarsUI


    ''' <summary>
    ''' cabID -1 saves every cabinet as a project; any other value saves one cabinet with its
    ''' backups. saveStandard 1 stores the standard start file and its INI defaults, 2 resaves to
    ''' the last file without a dialog, 3 writes temp.tc3d in the startup folder, and any other
    ''' value leads to a save dialog.
    ''' </summary>
    Public Sub saveTC3D(Optional cabID As Integer = -1, Optional saveStandard As Integer = 0)
        ' A demo with fewer than 1000 points returns at once, so nothing is written, not even INI
        ' values.
        If globalVars.isDemo And globalVars.currentPoints < 1000 Then
            Exit Sub
        End If
        ' An empty tc3d path falls back to the last general file name. The "-1" marker set by a
        ' failed customer check is not empty, so it is kept here.
        If globalVars.lastFileFileNametc3D = "" Then
            globalVars.lastFileFileNametc3D = globalVars.lastFileFileName
        End If

        Dim saveDialog As New SaveFileDialog
        saveDialog.Filter = "tc3d Files (*.tc3d)|*.tc3d"
        Dim SaveStr As String = ""
        Dim savePointsYN As Long = -1
        ' Standard-save branch: it fills SaveStr without a dialog and records display and hardware
        ' defaults in the INI file before the model is saved.
        If saveStandard = 1 Then
            ' The start state is an additive code: base 1, +1 for arrows, +10 for the cube, +20
            ' for the cube area, +100 for dimensions. With arrows and dimensions shown it is
            ' 1+1+100 = 102; with the cube and its area only, it is 31.
            Dim tempSmartklick As Integer = 1

            If globalVars.visibleArrow = True Then
                tempSmartklick += 1
            End If
            If globalVars.visibleTCCube = True Then
                tempSmartklick += 10
            End If
            If globalVars.visibleTCCubeArea = True Then
                tempSmartklick += 20
            End If
            If globalVars.visibleDim = True Then
                tempSmartklick += 100
            End If

            SaveStr = globalVars.startFileName

            ' These display start values are written only when checkVersionOK(202234) passes.
            If cabMath.checkVersionOK(202234) Then  '4. Startstellung
                INI.Schreiben("Display", "SmartklickStateStart", tempSmartklick.ToString, globalVars.iniTelteDex)
                INI.Schreiben("Display", "renderStateID", TelteDex2017.renderStateID.ToString(), globalVars.iniTelteDex)
                ' The part list choice is stored only when the combo shows a real entry, not the
                ' "choose layout" or material-schema placeholder texts.
                If Not TelteDex2017.ComboBox2.Text = globalVars.useLanguage.layoutWaehlen And Not TelteDex2017.ComboBox2.Text = globalVars.useLanguage.Materialschema Then
                    INI.Schreiben("Display", "PartlistStart", TelteDex2017.ComboBox2.Text, globalVars.iniTelteDex)
                    INI.Schreiben("Display", "PartlistSortStart", TelteDex2017.ComboBoxEx4.Text, globalVars.iniTelteDex)
                End If
            End If

            INI.Schreiben("Standard", "MirrorDL", TelteDex2017.TextBoxItem129.Text, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "MirrorDR", TelteDex2017.TextBoxItem131.Text, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "MirrorDU", TelteDex2017.TextBoxItem132.Text, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "MirrorDO", TelteDex2017.TextBoxItem130.Text, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "LockYN", TelteDex2017.CheckBoxItem40.Checked, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "LockType", TelteDex2017.ComboBoxItem20.Text, globalVars.iniTelteDex)

            INI.Schreiben("Standard", "LEDTop", TelteDex2017.CheckBoxItem117.Checked, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "LEDLeft", TelteDex2017.CheckBoxItem115.Checked, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "LEDRight", TelteDex2017.CheckBoxItem116.Checked, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "LEDBottom", TelteDex2017.CheckBoxItem118.Checked, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "LEDDist", TelteDex2017.TextBoxItem137.Text, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "LEDWidth", TelteDex2017.TextBoxItem138.Text, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "LEDDepth", TelteDex2017.TextBoxItem139.Text, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "LEDPassing", TelteDex2017.CheckBoxItem121.Checked, globalVars.iniTelteDex)
            INI.Schreiben("Standard", "CoverUp", TelteDex2017.CheckBoxItem15.Checked, globalVars.iniTelteDex)

            ' SaveTime is stored inverted: the switch on gives "0" and off gives "1".
            If TelteDex2017.SwitchButtonItem1.Value Then
                INI.Schreiben("Standard", "SaveTime", "0", globalVars.iniTelteDex)
            Else
                INI.Schreiben("Standard", "SaveTime", "1", globalVars.iniTelteDex)
            End If
            INI.Schreiben("Standard", "HideDimsRoom", TelteDex2017.CheckBoxItem60.Checked, globalVars.iniTelteDex)
            ' The shadow mode is read from the model's shaded display settings, so Rendered must
            ' be a DisplayModeSettingsShaded here, or the cast fails.
            INI.Schreiben("Standard", "ShadowMode", CType(TelteDex2017.Model1.Rendered, DisplayModeSettingsShaded).ShadowMode, globalVars.iniTelteDex)

            ' When a tcStart.tc3d exists in the network start folder, the save targets that file.
            ' After saving it is copied over the local start file further below.
            If System.IO.File.Exists(globalVars.startFileNameNet & "\tcStart.tc3d") Then
                SaveStr = globalVars.startFileNameNet & "\tcStart.tc3d"
            End If
        ElseIf saveStandard = 2 And Not globalVars.lastFileFileNametc3D = globalVars.startFileName Then
            SaveStr = globalVars.lastFileFileNametc3D
            ' The export count from protectAPP is stamped on each cabinet when the whole project
            ' is saved.
            savePointsYN = protectAPP.getNoOfExports
        ElseIf saveStandard = 3 Then 'Temp
            SaveStr = Application.StartupPath & "\temp.tc3d"
        ElseIf globalVars.startPelraToCustomer Then
            Dim splitString() As String = Split(globalVars.Arbeitsverzeichnis_Text, "\")
            Dim Fehler As String = ""
            ' The three fields are only checked for a whole-project save. One message lists every
            ' missing field on its own line.
            If cabID = -1 Then
                If globalVars.ProjektKunde_Text = "" Then
                    Fehler = Fehler & vbCrLf & "Bitte Kunde eingeben!"
                End If
                If globalVars.ProjektKommission_Text = "" Then
                    Fehler = Fehler & vbCrLf & "Bitte Kommission eingeben!"
                End If
                If globalVars.ProjektInfos_Text = "" Then
                    Fehler = Fehler & vbCrLf & "Bitte Projektinfos eingeben!"
                End If
                If Fehler <> "" Then
                    MsgBox(Fehler)
                    ' "-1" marks the failed attempt in lastFileFileNametc3D. The project tab is
                    ' selected and the method returns before any DataModel is built.
                    globalVars.lastFileFileNametc3D = "-1"

                    TelteDex2017.MetroTabItem7.Select()
                    Exit Sub
                End If
            End If


            Dim AnschriftStr As String
            If File.Exists(globalVars.lastFileFileNametc3D) Then
                globalVars.Arbeitsverzeichnis_Text = Replace(globalVars.lastFileFileNametc3D, globalVars.ProjektAnschrift_Text & ".tc3d", "")
                saveDialog.InitialDirectory = globalVars.Arbeitsverzeichnis_Text
                globalVars.ProjektAnschrift_Text = TelteDex2017.TextBoxX23.Text
                AnschriftStr = globalVars.ProjektKunde_Text & "_" & globalVars.ProjektKommission_Text & "_" & globalVars.ProjektInfos_Text & ".tc3d"
                saveDialog.FileName = AnschriftStr
            Else
                AnschriftStr = globalVars.ProjektKunde_Text & "_" & globalVars.ProjektKommission_Text & "_" & globalVars.ProjektInfos_Text & ".tc3d"
                saveDialog.FileName = AnschriftStr
            End If
            ' Month and day get a leading zero below, so the prefix is always yyyyMMdd. Month 3
            ' and day 7 become "03" and "07".
            Dim Jahr As String = Now.Year
            Dim Monat As String = Now.Month
            Dim Tag As String = Now.Day
            If Monat.Length = 1 Then
                Monat = "0" & Monat
            End If
            If Tag.Length = 1 Then
                Tag = "0" & Tag
            End If
            saveDialog.FileName = Jahr & Monat & Tag & "_" & saveDialog.FileName

            ' If the dialog is cancelled, SaveStr stays empty. The DataModel is still built, but
            ' no file or side effect follows.
            If saveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                SaveStr = saveDialog.FileName
            End If
        ElseIf globalVars.startPelraTo Then
            Dim splitString() As String = Split(globalVars.Arbeitsverzeichnis_Text, "\")

            If System.IO.File.Exists(globalVars.lastFileFileNametc3D) Then

                ' ValmetraVerz is filled once from the working folder, and only if that folder
                ' exists.
                If globalVars.ValmetraVerz = "" And System.IO.Directory.Exists(globalVars.Arbeitsverzeichnis_Text) Then
                    globalVars.ValmetraVerz = globalVars.Arbeitsverzeichnis_Text
                End If
                ' The unqualified ValmetraVerz is checked here. If that folder is missing, the
                ' else branch derives the folder from the last file path instead.
                If System.IO.Directory.Exists(ValmetraVerz) Then
                    Dim AnschriftStr As String


                    globalVars.ProjektAnschrift_Text = TelteDex2017.TextBoxX23.Text

                    ' The dialog opens in the TCX subfolder unless ValmetraVerz already ends with
                    ' it.
                    If Not globalVars.ValmetraVerz.EndsWith("\TCX") Then
                        saveDialog.InitialDirectory = globalVars.ValmetraVerz & "\TCX"
                    Else
                        saveDialog.InitialDirectory = globalVars.ValmetraVerz
                    End If

                    ' nameProjectStr only takes the text box value when that value is exactly 9
                    ' characters long. Otherwise the earlier project name is kept.
                    If Not nameProjectStr = TelteDex2017.TextBoxX23.Text Then
                        If TelteDex2017.TextBoxX23.Text.Length = 9 Then
                            nameProjectStr = TelteDex2017.TextBoxX23.Text
                        End If

                    End If


                    Dim Jahr As String = Now.Year.ToString
                    Dim Monat As String = Now.Month.ToString
                    Dim Tage As String = Now.Day.ToString
                    Dim Datum As String = Jahr & Monat & Tage

                    AnschriftStr = globalVars.ProjektAnschrift_Text & "_" & Replace(Replace(globalVars.ProjektKommission_Text, "$", ""), "/", "") & "_1_" & globalVars.ProjektInfos_Text & ".tc3d"
                    AnschriftStr = Replace(globalVars.ProjektAnschrift_Text, ".tc3d", "") & ".tc3d"
                    If Not globalVars.ProjektAnschrift_Text = globalVars.nameProjectStr Then
                        AnschriftStr = Replace(globalVars.ProjektAnschrift_Text, ".tc3d", "") & globalVars.nameProjectStr & "_" & globalVars.ProjektInfos_Text & ".tc3d"
                    End If
                    AnschriftStr = Replace(AnschriftStr, Replace(ValmetraVerz, "\TCX", ""), ValmetraVerz)
                    ' This last assignment decides the proposed name: the address without ".tc3d",
                    ' an underscore, the project info and ".tc3d". Example: "K12345678" with info
                    ' "Bad" gives "K12345678_Bad.tc3d".
                    AnschriftStr = Replace(globalVars.ProjektAnschrift_Text, ".tc3d", "") & "_" & globalVars.ProjektInfos_Text & ".tc3d"

                    saveDialog.FileName = AnschriftStr
                Else

                    ' This derives the folder the same way as the customer branch: it cuts
                    ' "<Anschrift>.tc3d" from the last path before the address is refreshed from
                    ' the text box.
                    globalVars.Arbeitsverzeichnis_Text = Replace(globalVars.lastFileFileNametc3D, globalVars.ProjektAnschrift_Text & ".tc3d", "")
                    saveDialog.InitialDirectory = globalVars.Arbeitsverzeichnis_Text
                    globalVars.ProjektAnschrift_Text = TelteDex2017.TextBoxX23.Text

                    Dim AnschriftStr As String
                    AnschriftStr = globalVars.ProjektAnschrift_Text & ".tc3d"
                    AnschriftStr = Replace(globalVars.ProjektAnschrift_Text, ".tc3d", "") & "_" & globalVars.ProjektInfos_Text & ".tc3d"
                    saveDialog.FileName = AnschriftStr
                End If


            Else
                ' With no existing last file, the dialog only gets the address plus ".tc3d" and no
                ' start folder.
                globalVars.ProjektAnschrift_Text = TelteDex2017.TextBoxX23.Text
                Dim AnschriftStr As String
                AnschriftStr = globalVars.ProjektAnschrift_Text & ".tc3d"
                saveDialog.FileName = AnschriftStr
            End If

            If saveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                SaveStr = saveDialog.FileName
            End If
        Else

            ' Default mode: the last path is split on backslashes, so Last is its file name.
            Dim arrayList() As String = Split(globalVars.lastFileFileNametc3D, "\")

            If System.IO.File.Exists(globalVars.lastFileFileNametc3D) Then
                ' The start file is never offered as a name (the check ignores case). The active
                ' cabinet's name is proposed instead.
                If Not arrayList.Last.ToUpper = "TCSTART.TC3D" Then
                    saveDialog.FileName = arrayList.Last
                Else
                    saveDialog.FileName = globalVars.cabParameterList(globalVars.cabParameterActive).cabName
                End If

                ' The start folder is the last path minus its file name, with doubled backslashes
                ' collapsed. A non-empty SavePath INI value overrides it.
                saveDialog.InitialDirectory = Replace(Replace(globalVars.lastFileFileNametc3D, arrayList.Last, ""), "\\", "\")
                If Not INI.Lesen("Path", "SavePath", globalVars.iniTelteDex) = "" Then
                    saveDialog.InitialDirectory = INI.Lesen("Path", "SavePath", globalVars.iniTelteDex)
                End If
            End If


            If saveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                SaveStr = saveDialog.FileName
            End If
            ' This runs even when the dialog was cancelled. Outside the points version the stamp
            ' is forced to 0.
            savePointsYN = protectAPP.getNoOfExports
            If Not globalVars.isPointsVersion Then
                savePointsYN = 0
            End If

            ' SaveCabsJPG "1" writes only screenshots, and "2" adds one CSV per cabinet. Both use
            ' the pattern "<name>_K_$$$" next to the chosen file.
            If Not SaveStr = "" And INI.Lesen("Display", "SaveCabsJPG", globalVars.iniTelteDex) = "1" Then
                Dim fname As String = Replace(SaveStr, ".tc3d", "_K_$$$.jpg")
                TelteDex2017.saveScreenshots(fname, True)
            End If

            If Not SaveStr = "" And INI.Lesen("Display", "SaveCabsJPG", globalVars.iniTelteDex) = "2" Then
                Dim fname As String = Replace(SaveStr, ".tc3d", "_K_$$$.jpg")
                TelteDex2017.saveScreenshots(fname, True)
                Dim fname2 As String = Replace(SaveStr, ".tc3d", "_K_$$$.csv")
                ' $$$ becomes the 1-based cabinet number, so cabinet index 0 writes
                ' "<name>_K_1.csv". An existing file is deleted first, and delete errors are
                ' ignored, so the appended lines start fresh where the delete works.
                For i As Integer = 0 To maxCab
                    Dim savestr2 As String = Replace(fname2, "$$$", i + 1)
                    If System.IO.File.Exists(savestr2) Then
                        Try
                            Kill(savestr2)
                        Catch ex As Exception

                        End Try
                    End If
                    appendToFile(savestr2, "Korpusname=" & cabParameterList(i).cabName)
                    appendToFile(savestr2, "Höhe=" & cabParameterList(i).cabParaHeightprop)
                    appendToFile(savestr2, "Breite=" & cabParameterList(i).cabParaWidthprop)
                    appendToFile(savestr2, "Tiefe=" & cabParameterList(i).cabParaDepthprop)
                    ' Body and front material are the panel names of partType entries 5 and 12.
                    appendToFile(savestr2, "Korpusmaterial=" & cabParameterList(i).partType(5).partTypePanel.panelName)
                    appendToFile(savestr2, "Frontmaterial=" & cabParameterList(i).partType(12).partTypePanel.panelName)

                    Dim areacount As Integer = 0
                    ' Only areas with idCI = 0 are counted and numbered from 1. AnzBereiche is how
                    ' many were written, not the full list length.
                    For Each areaitem In cabParameterList(i).cabAreaList
                        If areaitem.idCI = 0 Then
                            areacount += 1
                            appendToFile(savestr2, "HöheBereich" & areacount & "=" & areaitem.heightprop)
                            appendToFile(savestr2, "BreiteBereich" & areacount & "=" & areaitem.widthprop)
                        End If
                    Next
                    appendToFile(savestr2, "AnzBereiche=" & areacount)
                    appendToFile(savestr2, "Preis=" & cabParameterList(i).cabPrice)
                Next
            End If
        End If
        ' The model is filled whether or not a path was chosen. Room geometry, textures, room
        ' objects and project names come from the globals.
        Dim DM As New DataModel(False)
        DM.roomWidthDM = cabDimensions.roomWidth
        DM.roomDepth1DM = cabDimensions.roomDepth1
        DM.roomDepth2DM = cabDimensions.roomDepth2
        DM.roomHeightDM = cabDimensions.roomHeight
        DM.DtRDM = cabDimensions.DtR
        DM.slSZDM = cabDimensions.slSZ
        DM.slSXDM = cabDimensions.slSX
        DM.slADM = cabDimensions.slA
        DM.srSZDM = cabDimensions.srSZ
        DM.srSXDM = cabDimensions.srSX
        DM.srADM = cabDimensions.srA
        DM.wall1TextureDM = cabDimensions.wall1Texture
        DM.wall2TextureDM = cabDimensions.wall2Texture
        DM.wall3TextureDM = cabDimensions.wall3Texture
        DM.wallPolygonDM = cabWallPolygon
        DM.windowTextureDM = cabDimensions.windowTexture
        DM.chimneyTextureDM = cabDimensions.chimneyTexture
        DM.socketTextureDM = cabDimensions.socketTexture
        DM.doorTextureDM = cabDimensions.doorTexture
        DM.posterTextureDM = cabDimensions.posterTexture
        DM.floorTextureDM = cabDimensions.floorTexture
        DM.ceilingTextureDM = cabDimensions.ceilingTexture
        DM.roomListChimneysDM = cabDimensions.chimneys
        DM.roomListWindowsDM = cabDimensions.wallWindows
        DM.roomListDoorsDM = cabDimensions.doors
        DM.roomListSocketsDM = cabDimensions.sockets
        DM.roomListPostersDM = cabDimensions.posters
        DM.nameProjectDM = nameProjectStr
        DM.nameProjectCustomerDM = nameProjectCustomerStr
        DM.nameProjectInfoDM = nameProjectInfoStr
        DM.nameProjectCommissionDM = nameProjectCommissionStr
        DM.roomSockelleistenHeightDM = cabDimensions.sockelleisteHeight
        DM.roomSockelleistenDickeDM = cabDimensions.sockelleisteDicke
        DM.roomSockelleistenYNDM = cabDimensions.sockelleisteYN
        DM.roomSockelleistenCutoutDM = cabDimensions.sockelleisteCutout
        DM.heyKitchenDM = cabDimensions.heyKitchenVals

        ' A project save adds every cabinet from 0 to maxCab and stamps each with savePointsYN, or
        ' -99 when isRaldeNix2020 is set. The last-file paths change only when a path was chosen.
        If cabID = -1 Then
            DM.cabAreaParameterBackupListDM = globalVars.cabAreaParameterBackupList
            DM.cabPartsBackupListDM = globalVars.cabPartsBackupList

            For i As Integer = 0 To maxCab
                DM.cabParameterListDM.Add(globalVars.cabParameterList(i))
                DM.cabParameterListDM.Last.cabPointsSave = savePointsYN
                If isRaldeNix2020 Then
                    DM.cabParameterListDM.Last.cabPointsSave = -99
                End If
            Next
            If Not SaveStr = "" Then
                globalVars.lastFileFileNametc3D = SaveStr
                globalVars.lastFileFileName = SaveStr
            End If

        Else
            ' Only a temp save uses cabID itself. Any other single-cabinet save stores the active
            ' cabinet, whatever cabID was passed. Backups are filtered to that cabinet's ID, and
            ' no points stamp is written.
            If saveStandard = 3 And cabID > -1 Then
                DM.cabAreaParameterBackupListDM = globalVars.cabAreaParameterBackupList.Where(Function(a) a.cabParameterActiveID = cabID).ToList
                DM.cabPartsBackupListDM = globalVars.cabPartsBackupList.Where(Function(a) a.cabParameterActiveID = cabID).ToList
                DM.cabParameterListDM.Add(globalVars.cabParameterList(cabID))
            Else
                DM.cabAreaParameterBackupListDM = globalVars.cabAreaParameterBackupList.Where(Function(a) a.cabParameterActiveID = globalVars.cabParameterActive).ToList
                DM.cabPartsBackupListDM = globalVars.cabPartsBackupList.Where(Function(a) a.cabParameterActiveID = globalVars.cabParameterActive).ToList
                DM.cabParameterListDM.Add(globalVars.cabParameterList(globalVars.cabParameterActive))

            End If
        End If


        ' Connection, hardware, pattern, material set and pricing lists go into every save type,
        ' whole or single.
        DM.cabConnectionsListDM = globalVars.cabCNCConnectionList
        DM.cabCoverListDM = globalVars.cabCNCCoverList
        DM.cabFreePatternListDM = globalVars.cabCNCFreePatternList
        DM.cabSlidingDoorsListDM = globalVars.cabCNCSlidingDoorsList
        DM.cabDrawersListDM = globalVars.cabCNCDrawersList
        DM.cabHingesListDM = globalVars.cabCNCHingesList
        DM.cabLidListDM = globalVars.cabCNCLidList
        DM.cabPlinthLegListDM = globalVars.cabCNCPlinthLegList
        DM.cabClothRailListDM = globalVars.cabCNCClothRailList
        DM.cabPatternListDM = globalVars.cabCNCPatternList
        DM.cabConnectionP2PFamilyDM = globalVars.cabCNCConnectionP2PFamilyList
        DM.cabConnectionP2PDM = globalVars.cabCNCConnectionP2PList

        DM.cabMaterialsetListDM = globalVars.cabMaterialsetList

        DM.cabPanelListDM = globalVars.cabPanelList
        DM.cabVeneerListDM = globalVars.cabVeneerList
        DM.cabSurfaceListDM = globalVars.cabSurfaceList
        DM.cabEdgeListDM = globalVars.cabEdgeList
        DM.cabPricingListDM = globalVars.cabPricingList

        Dim session As Session = New Session(DM)

        ' Everything after this point, including the start-file copy and INI defaults, depends on
        ' a chosen path.
        If Not SaveStr = "" Then
            session.Save(SaveStr)

            Dim bibBasePath As String = TelteDex2017.bibBasePath
            If cabID = -1 Then

                ' For a project save, the current check string is kept as lastCabCheckStr and the
                ' recent-file list is updated. Separators are normalised so a "\checkFiles\"
                ' folder in the path also triggers writeCheckFile.
                lastCabCheckStr = TelteDex2017.createCheckStr
                changeLastOpenedFile(SaveStr)
                If SaveStr.Replace(Path.DirectorySeparatorChar, "\"c).Contains("\checkFiles\") Then
                    writeCheckFile(SaveStr, 1)
                End If
            ElseIf SaveStr.ToUpper.StartsWith(TelteDex2017.bibBasePath.ToUpper) And Len(TelteDex2017.bibBasePath) > 3 Then
                TelteDex2017.Model1.ActiveViewport.Background.TopColor = Color.White
                TelteDex2017.Model1.ActiveViewport.Background.BottomColor = Color.White
                TelteDex2017.Model1.ActiveViewport.CoordinateSystemIcon.Visible = False
                TelteDex2017.Model1.ActiveViewport.Grid.Visible = False

                Try
                    ' The bitmap is 4× the viewport size, e.g. 800×600 becomes 3200×2400. A render
                    ' or save failure only shows a message, and the view settings below are still
                    ' restored.
                    Using imgPNG As Bitmap = TelteDex2017.Model1.RenderToBitmap(New Size(TelteDex2017.Model1.Width * 4, TelteDex2017.Model1.Height * 4))
                        ' SaveStr is upper-cased first, so the PNG path is all upper case and
                        ' ".TC3D" always matches.
                        imgPNG.Save(Replace(SaveStr.ToUpper, ".TC3D", ".PNG"), Imaging.ImageFormat.Png)
                    End Using
                Catch ex As Exception
                    MsgBox("Auflösung zu hoch!")
                End Try

                TelteDex2017.Model1.ActiveViewport.Background.TopColor = Color.LightGray
                TelteDex2017.Model1.ActiveViewport.Background.BottomColor = Color.DarkGray
                TelteDex2017.Model1.ActiveViewport.CoordinateSystemIcon.Visible = True
                TelteDex2017.Model1.ActiveViewport.Grid.Visible = True
                TelteDex2017.fillLibrary()
            End If
            ' Only for a whole-project save with isRaldeNix2020 set: a preview is rendered next to
            ' the file and shown in the SHOPData dialog, which may lead to an upload.
            If isRaldeNix2020 And cabID = -1 Then

                ' The flag is cleared before the dialog, so an upload only happens if it is set
                ' again while the dialog is open.
                uploadRaldeNix = False
                Dim pngBild As Boolean = False
                Dim bmp As Bitmap = Nothing
                Try
                    bmp = TelteDex2017.Model1.RenderToBitmap(New Size(TelteDex2017.Model1.Width * 4, TelteDex2017.Model1.Height * 4))
                    bmp.Save(Replace(SaveStr, ".tc3d", ".png", Compare:=CompareMethod.Text), Imaging.ImageFormat.Png)
                    pngBild = True
                Catch ex As Exception

                End Try
                If pngBild = True And Not IsNothing(bmp) Then
                    ' Each scale factor cancels the bitmap size, so the copy matches the picture
                    ' box. A 3200-wide render and a 400-wide box give 3200 × (400/3200) = 400.
                    Dim newBild As New Drawing.Bitmap(bmp,
                          Convert.ToInt32(bmp.Width * (SHOPData.PictureBox1.Width / bmp.Width)),
                          Convert.ToInt32(bmp.Height * (SHOPData.PictureBox1.Height / bmp.Height)))
                    SHOPData.PictureBox1.Image = newBild

                End If
                If Not IsNothing(bmp) Then bmp.Dispose()
                SHOPData.LabelX1.Text = globalVars.useLanguage.msgWettbewerb
                SHOPData.ShowDialog()

                ' Upload needs uploadRaldeNix set during the dialog and the first three fields
                ' filled. The fourth field may be empty.
                If uploadRaldeNix = True And SHOPData.TextBoxX1.Text <> "" And SHOPData.TextBoxX2.Text <> "" And SHOPData.TextBoxX3.Text <> "" Then
                    Dim reduzName As String
                    ' The upload name joins the four dialog fields with underscores in front of
                    ' the saved file name. The PNG is uploaded only if it was written.
                    reduzName = SHOPData.TextBoxX1.Text & "_" & SHOPData.TextBoxX2.Text & "_" & SHOPData.TextBoxX3.Text & "_" & SHOPData.TextBoxX4.Text

                    Dim veinname() As String = Split(SaveStr, "\")
                    Dim uploadName As String = reduzName & "_" & veinname.Last
                    Dim uploadName2 As String = reduzName & "_" & Replace(veinname.Last, ".tc3d", ".png", Compare:=CompareMethod.Text)
                    protectAPP.UploadFile(SaveStr, "ftp://upload.example/archive/uploads/" & uploadName, "<FTP_USER>", "<FTP_PASSWORD>")

                    If pngBild = True Then
                        protectAPP.UploadFile(Replace(SaveStr, ".tc3d", ".png", Compare:=CompareMethod.Text), "ftp://upload.example/archive/uploads/" & uploadName2, "<FTP_USER>", "<FTP_PASSWORD>")
                    End If


                    uploadRaldeNix = False
                End If

            ElseIf INI.Lesen("Partlist", "AutoSave", globalVars.iniTelteDex) = "1" Then
                Dim autoSaveStr As String = SaveStr
                ' writeCorpora gets False only when noDirectoryCNC is "1".
                If Not INI.Lesen("BrararioOPT", "noDirectoryCNC", globalVars.iniTelteDex) = "1" Then
                    TelteDex2017.writeCorpora(True)
                Else
                    TelteDex2017.writeCorpora(False)
                End If

                ' Text comparison makes the ".tc3d" match case-insensitive. An old .txt is
                ' removed, then corpora.txt from the startup folder is copied in and deleted from
                ' there.
                If System.IO.File.Exists(Replace(autoSaveStr, ".tc3d", ".txt", Compare:=CompareMethod.Text)) Then
                    Kill(Replace(autoSaveStr, ".tc3d", ".txt", Compare:=CompareMethod.Text))
                End If
                If System.IO.File.Exists(Application.StartupPath & "\corpora.txt") Then
                    System.IO.File.Copy(Application.StartupPath & "\corpora.txt", Replace(autoSaveStr, ".tc3d", ".txt", Compare:=CompareMethod.Text))
                    Kill(Application.StartupPath & "\corpora.txt")
                End If
                Using imgJPG As Bitmap = TelteDex2017.Model1.RenderToBitmap(New Size(TelteDex2017.Model1.Width * 4, TelteDex2017.Model1.Height * 4))
                    imgJPG.Save(Replace(autoSaveStr, ".tc3d", ".jpg", Compare:=CompareMethod.Text), Imaging.ImageFormat.Jpeg)
                End Using
            End If
            'Startfile setzen
            If saveStandard = 1 And System.IO.File.Exists(globalVars.startFileNameNet & "\tcStart.tc3d") Then
                System.IO.File.Copy(globalVars.startFileNameNet & "\tcStart.tc3d", globalVars.startFileName, True)
                INI.Schreiben("Standard", "IDrawerHeight", TelteDex2017.TextBoxItem7.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "IDrawerDepth", TelteDex2017.TextBoxItem126.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "IDrawerDistBelow", TelteDex2017.TextBoxItem70.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "IDrawerDistTop", TelteDex2017.TextBoxItem73.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "ClothrailDistBottom", TelteDex2017.TextBoxItem71.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "ClothrailDistTop", TelteDex2017.TextBoxItem72.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "ClothrailDistbBack", TelteDex2017.TextBoxItem74.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "DrawerDepth", TelteDex2017.TextBoxItem5.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "DrawerHeight", TelteDex2017.TextBoxItem6.Text, globalVars.iniTelteDex)
            ElseIf saveStandard = 1 And checkVersionOK(202210) Then
                INI.Schreiben("Standard", "IDrawerHeight", TelteDex2017.TextBoxItem7.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "IDrawerDepth", TelteDex2017.TextBoxItem126.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "IDrawerDistBelow", TelteDex2017.TextBoxItem70.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "IDrawerDistTop", TelteDex2017.TextBoxItem73.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "ClothrailDistBottom", TelteDex2017.TextBoxItem71.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "ClothrailDistTop", TelteDex2017.TextBoxItem72.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "ClothrailDistbBack", TelteDex2017.TextBoxItem74.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "DrawerDepth", TelteDex2017.TextBoxItem5.Text, globalVars.iniTelteDex)
                INI.Schreiben("Standard", "DrawerHeight", TelteDex2017.TextBoxItem6.Text, globalVars.iniTelteDex)
            End If

        End If

    End Sub
End Module
