' Opens saved .tc3d projects or single cabinets through a Session over a fresh DataModel, then
' applies points-licence checks and refreshes the module's shared state. Each load first compares
' lastCabCheckStr with a freshly built TelteDex2017.createCheckStr() to detect unsaved edits and
' offer a save. After loading, it stores the new check string, so later loads only prompt about
' edits made after this one. handleGoOnly decides whether a points-charged action may go ahead: it
' returns 1 to proceed or 0 to stop, and may charge, log and upload. The small helpers at the end
' append to text files and to the in-memory timeStr log.
Imports System
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports System.IO
Imports System.Text
Imports System.Linq
Imports Newtonsoft.Json
Imports System.Net.Http 'für httpClient
Imports System.Net.Http.Headers 'für mediaType FormUrlEncodedContent
Imports System.Threading.Tasks 'für await

Partial Public Module changeVarsUI


    ''' <summary>
    ''' loadLastCab picks the source: 1 is the startup-folder backup, 2 is startFileName, 3 is the
    ''' second command-line argument, and any other value opens a file dialog.
    ''' </summary>
    Public Sub loadTC3D(Optional loadLastCab As Integer = 0)
        ' The save prompt only appears when a check string has been recorded, it differs from the
        ' current one, the source is not startFileName, and startCorpora is off. Yes saves and
        ' continues, No continues without saving, and Cancel aborts the load.
        If Not lastCabCheckStr = TelteDex2017.createCheckStr() And Not lastCabCheckStr = "" And Not (loadLastCab = 2) And Not startCorpora Then
            Dim result As Long = MessageBox.Show(New Form With {.TopMost = True}, msgSichernJN, "", MessageBoxButtons.YesNoCancel)
            If result = DialogResult.Yes Then
                ' The second argument given to saveTC3D depends on checkVersionOK(202428).
                If checkVersionOK(202428) Then
                    saveTC3D(-1, 2)
                Else
                    saveTC3D(-1, 0)
                End If
            ElseIf result = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        Dim open3DPath As String = ""
        Dim ofd3D As New OpenFileDialog()
        ofd3D.Filter = "tc3d Files (*.tc3d)|*.tc3d"
        Dim noOfPoints As Long = -1

        If loadLastCab = 1 Then
            open3DPath = Application.StartupPath + "\backupLast.tc3d"
        ElseIf loadLastCab = 2 Then
            open3DPath = startFileName
        ElseIf loadLastCab = 3 Then
            open3DPath = TelteDex2017.args(1)
        Else
            ' The dialog opens in the last used directory, if the main INI has one recorded.
            Dim lastDir As String = INI.Lesen("lastProjects", "lastDir", iniTelteDex)
            If Not lastDir = "" Then ofd3D.InitialDirectory = lastDir

            If ofd3D.ShowDialog() = DialogResult.OK Then : open3DPath = ofd3D.FileName : End If

            ' A chosen path ending in checkFiles.tc3d runs checkFiles instead and returns before
            ' anything is loaded.
            If open3DPath.EndsWith("checkFiles.tc3d") Then
                checkFiles()
                Exit Sub
            End If

            ' The export count is only fetched when a file was picked in the dialog, so every
            ' other source leaves noOfPoints at -1.
            noOfPoints = getNoOfExports()
        End If
        ' The recent-file list is not updated when loading startFileName.
        If Not loadLastCab = 2 Then changeLastOpenedFile(open3DPath)

        ' The points checks below read the first cabinet entry of this freshly loaded session.
        Dim dataOpen As New DataModel(False)
        Dim sessionOpen As New Session(dataOpen)
        sessionOpen.Load(open3DPath)
        If Not open3DPath = "" Then
            lastFileFileNametc3D = open3DPath
            lastFileFileName = open3DPath
        End If


        'datentest
        If Not serialNumberHTTP = "XXXXX-XXXXX-XXXXX-XXXXX-XXXXX-XXXXX" Then
            If isPointsVersion Then
                ' Checks are skipped for startFileName, for a TelteDex serial number and in
                ' PelraTo start mode.
                If sessionOpen.Data.cabParameterListDM.Count > 0 And Not open3DPath = startFileName And Not isTelteDexSerialnumber And Not startPelraTo Then
                    If Not isPointsVersion And ((sessionOpen.Data.cabParameterListDM(0).cabPointsStart > 9 And Not sessionOpen.Data.cabParameterListDM(0).cabPointsStart = 500000 Or sessionOpen.Data.cabParameterListDM(0).cabPointsSave > 9 And Not sessionOpen.Data.cabParameterListDM(0).cabPointsSave = 500000) And currentPoints < 499999) And (Not sessionOpen.Data.cabParameterListDM(0).cabPointsSave = 11) Then
                        MessageBox.Show(New Form With {.TopMost = True}, useLanguage.nurMitPOINTS)
                        cabParameterList.RemoveAt(cabParameterList.Count - 1)
                    ElseIf Not isBrararioCUP2020 And (sessionOpen.Data.cabParameterListDM(0).cabPointsStart < 0 Or sessionOpen.Data.cabParameterListDM(0).cabPointsSave < 0) Then
                        MessageBox.Show(New Form With {.TopMost = True}, useLanguage.nurMitDemo)
                        cabParameterList.RemoveAt(cabParameterList.Count - 1)
                    ElseIf noOfPoints > -1 Then
                        cabParameterList(cabParameterActive).cabPointsStart = noOfPoints
                    End If
                End If
            End If
        End If

        'checkString
        If Not open3DPath = "" Then
            ' The check string is refreshed only when a path was set, so the next load compares
            ' against the state just loaded.
            lastCabCheckStr = TelteDex2017.createCheckStr()
        End If

        'textboxes füllen
        If loadLastCab = 2 Or TelteDex2017.justStarting And cabParameterList.Count > 0 Then
            ' Decimal commas become dots, so a width of 600,5 shows as 600.5.
            TelteDex2017.TextBoxItem1.Text = Replace(cabParameterList(cabParameterActive).cabParaWidthprop.ToString, ",", ".")
            TelteDex2017.TextBoxItem2.Text = Replace(cabParameterList(cabParameterActive).cabParaHeightprop.ToString, ",", ".")
            TelteDex2017.TextBoxItem3.Text = Replace(cabParameterList(cabParameterActive).cabParaDepthprop.ToString, ",", ".")
            ' These drawer and clothrail defaults are only filled in when checkVersionOK(202210)
            ' passes.
            If checkVersionOK(202210) Then
                TelteDex2017.TextBoxItem7.Text = INI.Lesen("Standard", "IDrawerHeight", iniTelteDex)
                TelteDex2017.TextBoxItem126.Text = INI.Lesen("Standard", "IDrawerDepth", iniTelteDex)
                TelteDex2017.TextBoxItem70.Text = INI.Lesen("Standard", "IDrawerDistBelow", iniTelteDex)
                TelteDex2017.TextBoxItem73.Text = INI.Lesen("Standard", "IDrawerDistTop", iniTelteDex)
                TelteDex2017.TextBoxItem71.Text = INI.Lesen("Standard", "ClothrailDistBottom", iniTelteDex)
                TelteDex2017.TextBoxItem72.Text = INI.Lesen("Standard", "ClothrailDistTop", iniTelteDex)
                TelteDex2017.TextBoxItem74.Text = INI.Lesen("Standard", "ClothrailDistbBack", iniTelteDex)

                TelteDex2017.TextBoxItem5.Text = INI.Lesen("Standard", "DrawerDepth", iniTelteDex)
                TelteDex2017.TextBoxItem6.Text = INI.Lesen("Standard", "DrawerHeight", iniTelteDex)
            End If
            TelteDex2017.TextBoxItem129.Text = INI.Lesen("Standard", "MirrorDL", iniTelteDex)
            TelteDex2017.TextBoxItem131.Text = INI.Lesen("Standard", "MirrorDR", iniTelteDex)
            TelteDex2017.TextBoxItem132.Text = INI.Lesen("Standard", "MirrorDU", iniTelteDex)
            TelteDex2017.TextBoxItem130.Text = INI.Lesen("Standard", "MirrorDO", iniTelteDex)

            ' An INI value of "TRUE" in any letter case checks the box. Any other value, including
            ' a missing key, unchecks it.
            If INI.Lesen("Standard", "LockYN", iniTelteDex).ToUpper = "TRUE" Then
                TelteDex2017.CheckBoxItem40.Checked = True
            Else
                TelteDex2017.CheckBoxItem40.Checked = False
            End If

            TelteDex2017.ComboBoxItem20.Text = INI.Lesen("Standard", "LockType", iniTelteDex)
            Dim shadowMode As String = INI.Lesen("Standard", "ShadowMode", iniTelteDex)
            If Not shadowMode = "" Then
                ' Val turns the text into a number. Text that is not numeric yields 0.
                TelteDex2017.Model1.Rendered.ShadowMode = Val(shadowMode)
            End If

            If INI.Lesen("Standard", "HideDimsRoom", iniTelteDex).ToUpper = "TRUE" Then
                TelteDex2017.CheckBoxItem60.Checked = True
            Else
                TelteDex2017.CheckBoxItem60.Checked = False
            End If

            If INI.Lesen("Standard", "LEDTop", iniTelteDex).ToUpper = "TRUE" Then
                TelteDex2017.CheckBoxItem117.Checked = True
            Else
                TelteDex2017.CheckBoxItem117.Checked = False
            End If

            If INI.Lesen("Standard", "LEDLeft", iniTelteDex).ToUpper = "TRUE" Then
                TelteDex2017.CheckBoxItem115.Checked = True
            Else
                TelteDex2017.CheckBoxItem115.Checked = False
            End If

            If INI.Lesen("Standard", "LEDRight", iniTelteDex).ToUpper = "TRUE" Then
                TelteDex2017.CheckBoxItem116.Checked = True
            Else
                TelteDex2017.CheckBoxItem116.Checked = False
            End If

            If INI.Lesen("Standard", "LEDBottom", iniTelteDex).ToUpper = "TRUE" Then
                TelteDex2017.CheckBoxItem118.Checked = True
            Else
                TelteDex2017.CheckBoxItem118.Checked = False
            End If

            If INI.Lesen("Standard", "LEDPassing", iniTelteDex).ToUpper = "TRUE" Then
                TelteDex2017.CheckBoxItem121.Checked = True
            Else
                TelteDex2017.CheckBoxItem121.Checked = False
            End If

            ' This one is inverted: only "FALSE" unchecks the box, so a missing key leaves it
            ' checked.
            If INI.Lesen("Standard", "CoverUp", iniTelteDex).ToUpper = "FALSE" Then
                TelteDex2017.CheckBoxItem15.Checked = False
            Else
                TelteDex2017.CheckBoxItem15.Checked = True
            End If

            TelteDex2017.TextBoxItem137.Text = INI.Lesen("Standard", "LEDDist", iniTelteDex)
            TelteDex2017.TextBoxItem138.Text = INI.Lesen("Standard", "LEDWidth", iniTelteDex)
            TelteDex2017.TextBoxItem139.Text = INI.Lesen("Standard", "LEDDepth", iniTelteDex)
        End If


        ' The extension swap ignores case, so C:\p\Kitchen.TC3D becomes C:\p\Kitchen.ini.
        Dim ini3Dpath As String = Replace(open3DPath, ".tc3D", ".ini", 1, -1, CompareMethod.Text)
        If File.Exists(ini3Dpath) Then
            ' The main INI names which keys to read. Their values come from the VARIABLES section
            ' of the project's own INI file. An empty key name keeps the previous project string.
            Dim nameProjectVar As String = INI.Lesen("Triviso", "varProject", iniTelteDex)
            Dim nameProjectCustomerVar As String = INI.Lesen("Triviso", "varCustomer", iniTelteDex)
            Dim nameProjectCommissionVar As String = INI.Lesen("Triviso", "varCommission", iniTelteDex)
            Dim nameProjectInfoVar As String = INI.Lesen("Triviso", "varInfo", iniTelteDex)
            If nameProjectVar <> "" Then nameProjectStr = INI.Lesen("VARIABLES", nameProjectVar, ini3Dpath)
            If nameProjectCustomerVar <> "" Then nameProjectCustomerStr = INI.Lesen("VARIABLES", nameProjectCustomerVar, ini3Dpath)
            If nameProjectCommissionVar <> "" Then nameProjectCommissionStr = INI.Lesen("VARIABLES", nameProjectCommissionVar, ini3Dpath)
            If nameProjectInfoVar <> "" Then nameProjectInfoStr = INI.Lesen("VARIABLES", nameProjectInfoVar, ini3Dpath)
        End If

        ' In PelraTo start mode, the room fields are filled from the room globals after every
        ' load.
        If startPelraTo Then
            TelteDex2017.TextBoxItem39.Text = roomWidth
            TelteDex2017.TextBoxItem40.Text = roomHeight
            TelteDex2017.TextBoxItem41.Text = roomDepth1
        End If

    End Sub


    ''' <summary>
    ''' Loads a given path without a dialog. A path that does not exist does nothing, not even the
    ''' save prompt.
    ''' </summary>
    Public Sub loadTC3D(ByVal fileName As String)
        If IO.File.Exists(fileName) Then
            ' The automatic backuplast__.tc3d in the startup folder never triggers the save
            ' prompt. The match is exact and case-sensitive.
            If Not lastCabCheckStr = TelteDex2017.createCheckStr() And Not lastCabCheckStr = "" And Not startCorpora And Not fileName = Application.StartupPath + "\backuplast__.tc3d" Then
                Dim result As Long = MessageBox.Show(New Form With {.TopMost = True}, msgSichernJN, "", MessageBoxButtons.YesNoCancel)
                If result = DialogResult.Yes Then
                    saveTC3D(-1, 0)
                ElseIf result = DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            Dim open3DPath As String = fileName

            ' The path is recorded as recently opened before it is loaded.
            changeLastOpenedFile(open3DPath)

            Dim noOfPoints As Long = -1
            ' The export count is read before loading, and only in the points version.
            If isPointsVersion Then : noOfPoints = getNoOfExports() : End If

            Dim dataOpen As New DataModel(False)
            Dim sessionOpen As New Session(dataOpen)
            sessionOpen.Load(open3DPath)
            If Not open3DPath = "" Then
                lastFileFileNametc3D = open3DPath
                lastFileFileName = open3DPath
            End If
            If Not serialNumberHTTP = "XXXXX-XXXXX-XXXXX-XXXXX-XXXXX-XXXXX" Then
                If isPointsVersion Then
                    If sessionOpen.Data.cabParameterListDM.Count > 0 And Not open3DPath = startFileName Then
                        If Not isPointsVersion And Not isTelteDexSerialnumber And ((sessionOpen.Data.cabParameterListDM(0).cabPointsStart > 9 And Not sessionOpen.Data.cabParameterListDM(0).cabPointsStart = 500000 Or sessionOpen.Data.cabParameterListDM(0).cabPointsSave > 9 And Not sessionOpen.Data.cabParameterListDM(0).cabPointsSave = 500000) And currentPoints < 499999) Then
                            MessageBox.Show(New Form With {.TopMost = True}, useLanguage.nurMitPOINTS)
                            sessionOpen.Load(startFileName)
                        ElseIf noOfPoints > -1 Then
                            cabParameterList(cabParameterActive).cabPointsStart = noOfPoints
                        End If
                    End If
                End If
            End If
            ' Unlike the optional-argument overload, this refreshes the check string
            ' unconditionally.
            lastCabCheckStr = TelteDex2017.createCheckStr()
            If startPelraTo Then
                TelteDex2017.TextBoxItem39.Text = roomWidth
                TelteDex2017.TextBoxItem40.Text = roomHeight
                TelteDex2017.TextBoxItem41.Text = roomDepth1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses LoadCabinet instead of Load, with no save prompt and no recent-file update.
    ''' </summary>
    Public Sub loadTC3Dcabinet(ByVal open3DPath As String)
        Dim dataOpen As New DataModel(False)
        Dim sessionOpen As New Session(dataOpen)
        sessionOpen.LoadCabinet(open3DPath)
        If Not serialNumberHTTP = "XXXXX-XXXXX-XXXXX-XXXXX-XXXXX-XXXXX" Then
            If isPointsVersion Then
                If sessionOpen.Data.cabParameterListDM.Count > 0 And Not open3DPath = startFileName Then
                    If Not isPointsVersion And Not isTelteDexSerialnumber And ((sessionOpen.Data.cabParameterListDM(0).cabPointsStart > 9 And Not sessionOpen.Data.cabParameterListDM(0).cabPointsStart = 500000 Or sessionOpen.Data.cabParameterListDM(0).cabPointsSave > 9 And Not sessionOpen.Data.cabParameterListDM(0).cabPointsSave = 500000) And currentPoints < 499999) Then
                        MessageBox.Show(New Form With {.TopMost = True}, useLanguage.nurMitPOINTS)
                        sessionOpen.Load(startFileName)
                    End If
                End If
            End If
        End If
        ' After loading, the wall origin of the cabinet parameters is reset to (0, 0, 0, "@").
        cabParameterList_cabWallOriginProp(New vec3DTC(0, 0, 0, "@"))
        'checkString
        lastCabCheckStr = TelteDex2017.createCheckStr()
    End Sub

    ''' <summary>
    ''' The load sources differ from loadTC3D: 3 means temp.tc3d in the startup folder, and
    ''' cancelling the dialog exits.
    ''' </summary>
    Public Sub loadTC3Dcabinet(Optional loadLastCab As Integer = 0)
        Dim open3DPath As String = ""
        Dim ofd3D As New OpenFileDialog()
        ofd3D.Filter = "tc3d Files (*.tc3d)|*.tc3d"

        If loadLastCab = 1 Then
            open3DPath = Application.StartupPath + "\backupLast.tc3d"
        ElseIf loadLastCab = 2 Then
            open3DPath = startFileName
        ElseIf loadLastCab = 3 Then
            open3DPath = Application.StartupPath + "\temp.tc3d"
        Else
            If ofd3D.ShowDialog() = DialogResult.OK Then
                open3DPath = ofd3D.FileName
                ' EndsWith is case-sensitive, so Cab.TC3D is rewritten here as well.
                If Not open3DPath.EndsWith(".tc3d") Then

                    ' The text after the last dot is treated as the extension. For example,
                    ' D:\x\cab.bak splits to "bak" and becomes D:\x\cab.tc3d. A path with no dot
                    ' is left unchanged because "." plus the whole path is never found.
                    Dim stringArray As String() = Split(open3DPath, ".")
                    Dim fileExtension As String = stringArray.Last
                    open3DPath = Replace(open3DPath, "." + fileExtension, ".tc3d")
                End If
            Else
                Exit Sub
            End If
        End If
        ' In PelraTo start mode, the start file comes from the INI. For example, StartkorpusIndex
        ' 3 selects tcStart_3.tc3d if that file exists, otherwise startFileName is kept. A value
        ' of 0 or non-numeric text selects tcStart.tc3d.
        If startPelraTo And loadLastCab = 2 Then
            Dim indexCab As String = INI.Lesen("PelraTo", "StartkorpusIndex", iniTelteDex)
            If Val(indexCab) > 0 Then
                Dim pathAktuell As String = Application.StartupPath + "\tcStart_" + CStr(Val(indexCab)) + ".tc3d"
                If File.Exists(pathAktuell) Then
                    startFileName = pathAktuell
                    open3DPath = startFileName
                End If
            Else
                startFileName = Application.StartupPath + "\tcStart.tc3d"
                open3DPath = startFileName
            End If
        End If
        Dim dataOpen As New DataModel(False)
        Dim sessionOpen As New Session(dataOpen)
        sessionOpen.LoadCabinet(open3DPath)
        'datentest
        If Not serialNumberHTTP = "XXXXX-XXXXX-XXXXX-XXXXX-XXXXX-XXXXX" Then
            If isPointsVersion Then
                If sessionOpen.Data.cabParameterListDM.Count > 0 And Not open3DPath = startFileName Then
                    If Not isPointsVersion And Not isTelteDexSerialnumber And ((sessionOpen.Data.cabParameterListDM(0).cabPointsStart > 9 And Not sessionOpen.Data.cabParameterListDM(0).cabPointsStart = 500000 Or sessionOpen.Data.cabParameterListDM(0).cabPointsSave > 9 And Not sessionOpen.Data.cabParameterListDM(0).cabPointsSave = 500000) And currentPoints < 499999) Then
                        MessageBox.Show(New Form With {.TopMost = True}, useLanguage.nurMitPOINTS)
                        sessionOpen.Load(startFileName)
                    End If
                End If
            End If

        End If


        ''checkString
        lastCabCheckStr = TelteDex2017.createCheckStr()


    End Sub
    ''' <summary>
    ''' Returns 1 if the caller may proceed and 0 if not. When useBrararioPoints is 99999, no charge
    ''' is made.
    ''' </summary>
    Public Function handleGoOnly(ByVal useBrararioPoints As Long, ByVal logSTring As String) As Integer
        ' The export count is compared with the unscaled base value, before the per-cabinet and
        ' service factors are applied.
        If getNoOfExports() >= useBrararioPoints And Not useBrararioPoints = 99999 And isPointsVersion Then
            ' The cost grows with the cabinet count. For example, a base of 10, addPerCabinet 2,
            ' maxCab 4 and factorService 1 gives (10 + 2·5)·1 = 20.
            useBrararioPoints = (useBrararioPoints + addPerCabinet * (maxCab + 1)) * factorService
            BrararioPOINTSUse.Label1.Text = currentPoints & msgTPVerfuegbar
            BrararioPOINTSUse.Label5.Text = useBrararioPoints & msgTPNutzen
            ' Presetting "n" means only a "y" set during this modal dialog counts as consent. A
            ' value left over from an earlier call cannot carry over.
            usePOINTSyn = "n"
            BrararioPOINTSUse.ShowDialog()

            If usePOINTSyn = "y" Then
                Dim currentPointsBefore As Double = currentPoints
                ' The reduced path deletes any earlier log so the file holds only this
                ' transaction. It charges 90% rounded down (20 becomes 18), logs the cost with
                ' partCountExport, the log string, the remaining points and the time, then uploads
                ' the log under a name carrying the current date.
                If usePOINTSreduced = "10" Then
                    Dim usePOINTSlogFN As String = mainLicenseNumber + "_10.log"
                    Dim usePOINTSlogFile As String = Application.StartupPath + "\" + usePOINTSlogFN
                    If File.Exists(usePOINTSlogFile) Then
                        Kill(usePOINTSlogFile)
                    End If
                    writeInTextfile(usePOINTSlogFile, useBrararioPoints & "(" & partCountExport & ")")
                    writeInTextfile(usePOINTSlogFile, logSTring)
                    removeBrararioPOINTS(Int(useBrararioPoints * 0.9), logSTring)
                    writeInTextfile(usePOINTSlogFile, currentPoints)
                    writeInTextfile(usePOINTSlogFile, usePOINTStime)
                    UploadFile(usePOINTSlogFile, "ftp://ftp.points.example/TelteDex2015/BrararioPOINTS/" + Replace(usePOINTSlogFN, "_10.log", "_" & Date.Now & ".log"), "YOUR_FTP_USER", "YOUR_FTP_PASSWORD")
                Else
                    ' The normal path treats an unchanged or higher balance after removal as a
                    ' failed charge and returns 0.
                    removeBrararioPOINTS(useBrararioPoints, logSTring)
                    If currentPoints >= currentPointsBefore Then
                        Return 0
                    End If
                End If
                Return 1
            Else
                Return 0
            End If
        ElseIf currentPoints > 0 And Not useBrararioPoints = 99999 And isPointsVersion Then
            If isConnectedToInternet Then
                If MessageBox.Show(New Form With {.TopMost = True}, getNoOfExports() & msgTPVerfuegbar + vbNewLine & useBrararioPoints & msgTPBenoetigt + vbNewLine + msgTPAufladen, "BrararioPOINTS", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    BrararioPOINTS.Show()
                End If
            Else
                MessageBox.Show(New Form With {.TopMost = True}, "Offline. 0 BrararioPOINTS")
            End If
            Return 0
        ElseIf currentPoints > 0 And useBrararioPoints = 99999 And isPointsVersion Then
            Return 1
        ElseIf Not isPointsVersion And useBrararioPoints = 99999 Then
            Return 1

        Else
            ' Everything else, such as the non-points version with a real cost, refuses the
            ' action. The purchase message only appears outside the points version.
            ShowMessageErwerben()
            Return 0
        End If
    End Function
    Public Sub ShowMessageErwerben()
        If Not isPointsVersion Then
            MessageBox.Show(New Form With {.TopMost = True}, MessageErwerben, "")
        End If
    End Sub

    ''' <summary>
    ''' Append mode creates the file if it is missing. Each call adds one line in the system's
    ''' default encoding.
    ''' </summary>
    Public Sub writeInTextfile(ByVal fileName As String, ByVal textForFile As String)
        Dim fs As New FileStream(fileName, FileMode.Append, FileAccess.Write)
        Dim sw As New System.IO.StreamWriter(fs, Encoding.Default)
        sw.WriteLine(textForFile)
        sw.Close()
        fs.Close()
    End Sub


    Public Sub Console_WriteLine(ByVal msgStr As String)
        ' Each entry records whole seconds since timerstart0 followed by the message, for example
        ' 12(loading).
        addToTimeStr((DateDiff("S", timerstart0, Now)).ToString & "(" & msgStr & ")")
        System.Console.WriteLine(msgStr)
    End Sub

    ''' <summary>
    ''' An empty message clears the log. Any other message is appended after a newline, so the first
    ''' entry after a clear starts with an empty line.
    ''' </summary>
    Public Sub addToTimeStr(ByVal msgTimeStr As String)
        If msgTimeStr = "" Then
            timeStr = ""
        Else
            timeStr = timeStr & vbNewLine & msgTimeStr
        End If

    End Sub
End Module
