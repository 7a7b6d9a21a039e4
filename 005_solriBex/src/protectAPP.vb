' Locates a license file, validates it through the LicProtector component, and turns the result
' into module-wide feature flags (goOnly, noCNC, noPrint, noOPT, isProVersion, isPointsVersion and
' others) plus a partner name in valPartner. When online, entitlements come from a CRM web lookup
' keyed by the serial number, or failing that from getData, and are written back into the license
' file's config. When offline, the config values stored on the last online run are reused within a
' grace period counted from the stored lastCheck date. Hardware codes read from the license
' component are joined into one fingerprint string and checked in a way that depends on the
' license type. The steps depend on flags and val* fields set by earlier steps, and several
' failure paths end the process with End or endMyApp instead of returning.
Imports RestSharp
Imports Newtonsoft.Json
Imports System.Net

Partial Module protectAPP
    ''' <summary>
    ''' Returns True only when PrepareAndCheck yields 0, either at once or after the run-count
    ''' reset. Every later step in the Try still runs when it is False, so the caller gets both the
    ''' flag and all side effects: INI writes, feature flags, saved data and a possible process
    ''' exit.
    ''' </summary>
    Public Function protectMe() As Boolean
        protectMe = False
        ' sMainModuleName is passed as the last argument of both PrepareAndCheck calls;
        ' sCustomErrorMessage stays empty and is passed into SetRegisterSettings.
        Dim sMainModuleName As String = ""
        Dim sCustomErrorMessage As String = ""

        ' ---
        ' Prepare validation parameters
        ' ---
        licenceAktivatedStr(0) = "TC001"
        licenceAktivatedStr(1) = "TC0101" 'car, truck
        licenceAktivatedStr(2) = "TC0102" 'door, window
        licenceAktivatedStr(3) = "TC0103" 'save 2 picture
        licenceAktivatedStr(4) = "TC0201" 'excel: nesting, toolpath
        licenceAktivatedStr(5) = "TC0202" 'pdf
        licenceAktivatedStr(6) = "TC0203" 'excel: save price
        licenceAktivatedStr(7) = ""
        licenceAktivatedStr(8) = ""
        licenceAktivatedStr(9) = ""
        licenceAktivatedStr(10) = ""

        ' Default is the box license beside the executable. It stays in force, with startBox True
        ' and licFileType "Single", only when none of the file checks below match.
        sLicPath = Application.StartupPath & "\TelteDex_BOXX.lic"
        licFileName = "TelteDex_BOXX.lic"
        licFilePath = sLicPath
        licFileType = "Single"
        startBox = True
        isPointsVersion = False
        isDemo = False

        Dim meldungNochEinmalProbieren As String
        Dim serialEntered As Boolean

        ' With license type USB in the INI, drive letters D to Z (character codes 68 to 90) are
        ' probed for the USB license file. The Try skips drives whose check throws.
        If UCase(INI.Lesen("License", "Type", iniTelteDex)) = "USB" Then
            For lfwChar As Integer = 68 To 90
                Try
                    Dim sLicPath2 As String = Chr(lfwChar) & ":\TelteDex_20XX_USB.lic"
                    If System.IO.File.Exists(sLicPath2) Then
                        sLicPath = sLicPath2
                        ' Setting the counter past 90 ends the For loop after the first drive that
                        ' holds the file, so the lowest such letter wins.
                        lfwChar = 91
                    End If
                Catch ex As Exception
                End Try
            Next
        End If

        ' The chain takes the first match in this order: the USB file found above, the HH file,
        ' DEMO2021, DEMO, the POINTS file, an INI-configured LOCAL file, then the plain 20XX file.
        ' Each match clears startBox and sets the module name that PrepareAndCheck checks.
        If sLicPath.ToUpper().Contains("TELTEDEX_20XX_USB.LIC") Then
            licFileName = "TelteDex_20XX_USB.lic"
            licFilePath = sLicPath
            startBox = False
            nameMainModule = "TCUSB"
            licFileType = "USB"
        ElseIf System.IO.File.Exists(Application.StartupPath & "\TelteDex_20XX_HH.lic") Then
            sLicPath = Application.StartupPath & "\TelteDex_20XX_HH.lic"
            licFileName = "TelteDex_20XX_HH.lic"
            licFilePath = sLicPath
            startBox = False
            nameMainModule = "TC001"

        ElseIf System.IO.File.Exists(Application.StartupPath & "\TelteDex_DEMO2021.lic") Then
            ' DEMO2021 and DEMO both enable the points version and show the two points buttons and
            ' the label on the main form. Only DEMO2021 sets isBrararioCUP2020, and only DEMO sets
            ' isDemo, which later selects partner "Demo" and the per-day date log in valDate1.
            sLicPath = Application.StartupPath & "\TelteDex_DEMO2021.lic"
            licFileName = "TelteDex_DEMO2021.lic"
            licFilePath = sLicPath
            startBox = False
            nameMainModule = "TCDEMO"
            isPointsVersion = True
            isBrararioCUP2020 = True
            TelteDex2017.ButtonItem22.Visible = True
            TelteDex2017.ButtonItem23.Visible = True
            TelteDex2017.LabelX3.Visible = True

        ElseIf System.IO.File.Exists(Application.StartupPath & "\TelteDex_DEMO.lic") Then
            sLicPath = Application.StartupPath & "\TelteDex_DEMO.lic"
            licFileName = "TelteDex_DEMO.lic"
            licFilePath = sLicPath
            startBox = False
            nameMainModule = "TCDEMO"
            isPointsVersion = True
            isDemo = True
            TelteDex2017.ButtonItem22.Visible = True
            TelteDex2017.ButtonItem23.Visible = True
            TelteDex2017.LabelX3.Visible = True

        ElseIf System.IO.File.Exists(Application.StartupPath & "\BrararioPOINTS.lic") Then
            ' The POINTS file selects module TCGO and the points version, but it sets neither
            ' isDemo nor the CUP flag.
            sLicPath = Application.StartupPath & "\BrararioPOINTS.lic"
            licFileName = "BrararioPOINTS.lic"
            licFilePath = sLicPath
            startBox = False
            nameMainModule = "TCGO"
            isPointsVersion = True
            TelteDex2017.ButtonItem22.Visible = True
            TelteDex2017.ButtonItem23.Visible = True
            TelteDex2017.LabelX3.Visible = True

        ElseIf System.IO.File.Exists(INI.Lesen("License", "File", iniTelteDex)) And UCase(INI.Lesen("License", "Type", iniTelteDex)) = "LOCAL" Then
            ' The INI path is used only when that file exists and the INI type is LOCAL.
            ' licFileName is set to the generic 20XX name whatever the path is.
            sLicPath = INI.Lesen("License", "File", iniTelteDex)
            licFileName = "TelteDex_20XX.lic"
            licFilePath = sLicPath
            startBox = False
            nameMainModule = "TC001"

        ElseIf System.IO.File.Exists(Application.StartupPath & "\TelteDex_20XX.lic") Then
            sLicPath = Application.StartupPath & "\TelteDex_20XX.lic"
            licFileName = "TelteDex_20XX.lic"
            licFilePath = sLicPath
            startBox = False
            nameMainModule = "TC001"

        End If

        ' A network client license overrides any file picked above except a USB license, which
        ' keeps precedence. licFileType "Net" later triggers the second Validate call and the Net
        ' branch of the hardware check.
        If System.IO.File.Exists(INI.Lesen("License", "File", iniTelteDex)) And (UCase(INI.Lesen("License", "Type", iniTelteDex)) = "NET") And Not sLicPath.ToUpper().Contains("TELTEDEX_20XX_USB.LIC") Then
            'Network Client
            sLicPath = INI.Lesen("License", "File", iniTelteDex)
            licFileName = "TelteDex_20XX_net.lic"
            licFilePath = sLicPath
            licFileType = "Net"
            startBox = False
            nameMainModule = "TC001"
        End If

        sReadKey = "<LICENSE_READ_KEY>"
        serialEntered = False

        TelteDex2017.writeLogFile("Lizenz :" & sLicPath & "/" & licFileName & "/" & licFileType)

        ' Both connectivity flags start True and are cleared together when checkInternet fails.
        ' The three bearer tokens are requested only when the check succeeds.
        isConnectedToInternet = True
        isConnectedToBrararioWEB = True

        If Not checkInternet() Then
            isConnectedToInternet = False
            isConnectedToBrararioWEB = False
        Else
            getTokenBearer()
            getTokenBearerZoho()
            getTokenBearerHeyKitchen()
        End If

        'New validation
        lic = Nothing


        TelteDex2017.writeLogFile("Open lic file")

        Try
            ' Each setting below is applied before PrepareAndCheck, and a log line follows each
            ' step. The log therefore shows how far setup got if one of these calls throws into
            ' the Catch at the end.
            lic = New LicProtector.LicProtectorEXE510

            TelteDex2017.writeLogFile("lic file: New")

            lic.SecurityLevel = 1

            TelteDex2017.writeLogFile("lic file: Security Level")

            lic.SetLanguage("0")

            TelteDex2017.writeLogFile("lic file: Language")

            lic.SetRegisterLanguages("1;2;3;4;6;7;8;9;10;11;12;13;14;15;16;17;18;19;20;21;22;23")

            TelteDex2017.writeLogFile("lic file: Languages")

            lic.CheckSysdateChanged = True

            TelteDex2017.writeLogFile("lic file: Date")

            lic.UseMAPI = True

            TelteDex2017.writeLogFile("lic file: MAPI")

            ' The transfer result in iRes is only logged here; PrepareAndCheck overwrites it next.
            iRes = lic.SetRegisterLicTransfer(True, "default", "<LIC_TRANSFER_PASSWORD>")

            TelteDex2017.writeLogFile("lic file: iRes" & iRes)

            lic.SetRegisterSettings("blackboard.jpg", True, True, "TelteDex GmbH", "TelteDex 20XX", True, False, "info@vendor.example", "", False, "+00 0000 0000001", False, "+00 0000 0000002", "Your registration information is sent to our Activation Center. Please allow 1 to 2 business days to send an unlock key.", 0, sCustomErrorMessage, "", "", 2, 1, "info@vendor.example", False)

            ' PrepareAndCheck receives the license path, the read key and the module in
            ' nameMainModule. Only a return of 0 is treated as a valid license.
            iRes = lic.PrepareAndCheck(sLicPath, sReadKey, nameMainModule, "", True, False, sMainModuleName)

            TelteDex2017.writeLogFile("lic file iRes=" & iRes)

            If iRes = 0 Then 'OK
                protectMe = True
            ElseIf iRes = 16383 Then
                lic.ResetGlobalRunNo(0, 100)

                iRes = lic.PrepareAndCheck(sLicPath, sReadKey, nameMainModule, "", True, False, sMainModuleName)
                If iRes = 0 Then    'OK
                    protectMe = True
                ElseIf iRes = 16383 Then
                    lic.TamperDetection = False
                Else    'Kein gültige Lizenzdatei gefunden.
                    meldungNochEinmalProbieren = "Returncode: " & iRes.ToString & ". " & lic.GetErrorMessage(iRes)
                    TelteDex2017.showMsgTelteDex(meldungNochEinmalProbieren, "", True)
                    protectMe = False
                End If
            Else    'Kein gültige Lizenzdatei gefunden.
                meldungNochEinmalProbieren = "Returncode: " & iRes.ToString & ". " & lic.GetErrorMessage(iRes)
                TelteDex2017.showMsgTelteDex(meldungNochEinmalProbieren, "", True)
                protectMe = False
            End If


            ' An invalid license opens the library's license viewer, and the points version first
            ' sets viewer button 6 to 2. Execution then continues through the rest of the Try, so
            ' the flags are still computed for an invalid license.
            If Not protectMe Then
                If isPointsVersion Then
                    iRes = lic.SetLicViewerButton(6, 2)
                End If

                lic.ShowLicViewer()
            Else
                ' For network licenses a second Validate call must return 0, and at least one
                ' licence must be reported for the main module. Otherwise both messages are shown
                ' and endMyApp is called.
                If licFileType = "Net" Then
                    iRes = lic.Validate(nameMainModule, "", True)
                    If lic.TotalLicences(nameMainModule) = 0 Or iRes <> 0 Then
                        meldungNochEinmalProbieren = "Returncode: " & iRes.ToString & ". " & lic.GetErrorMessage(iRes)
                        TelteDex2017.showMsgTelteDex(meldungNochEinmalProbieren, "", True)
                        TelteDex2017.showMsgTelteDex("Alle Netzwerklizenzen in Gebrauch." & vbCrLf &
                                                    "Versuchen Sie es später noch einmal!" & vbCrLf &
                                                    vbCrLf &
                                                    "All networklicenses are in use." & vbCrLf &
                                                    "Try again later!", "", True)
                        endMyApp()
                    End If
                End If

                ' A Nothing serial is replaced by a fixed placeholder. That placeholder is tested
                ' again later: the offline branch ends the process for it, and the single-license
                ' hardware check skips it.
                licSerialNumber = lic.GetSerial(nameMainModule)

                If IsNothing(licSerialNumber) Then
                    licSerialNumber = "GOOD1-LUCK1-WITH1-THE11-DEMO1-!!!!!"
                End If

                mainLicenseNumber = licSerialNumber
                serialNumberHTTP = mainLicenseNumber

                ' With SNrEingeben set to 1, a typed serial replaces the file's serial for every
                ' web lookup and INI write that follows, and an empty input keeps the file's
                ' serial. serialEntered is checked again at the end for offline starts.
                If INI.Lesen("License", "SNrEingeben", iniTelteDex) = "1" Then
                    Dim eingabeSNr = InputBox("Seriennummer")
                    If eingabeSNr <> "" Then
                        serialNumberHTTP = eingabeSNr
                        licSerialNumber = eingabeSNr
                        serialEntered = True
                    End If
                End If

                goLizenzCode = licSerialNumber

                ' SupportDate is reused inside the loop to hold each module's next verification
                ' date.
                Dim SupportDate = lic.GetNextVerificationOfModule(nameMainModule)

                ' All four restrictions start set, and each validated module clears some of them.
                ' If no module validates, goOnly stays True and noCNC, noPrint and noOPT stay set.
                goOnly = True
                noCNC = True
                noPrint = True
                noOPT = True

                'Module schon jetzt anzeigen
                For i As Integer = 1 To licenceAktivated.Length - 1
                    ' Modules that have no serial in the license file are skipped. For a present
                    ' module, Validate runs first. Once the module's next verification date has
                    ' passed, CheckModuleSubscription also runs, and its code replaces the
                    ' Validate result.
                    If licenceAktivatedStr(i) <> "" Then
                        licSerialNumber1 = lic.GetSerial(licenceAktivatedStr(i))

                        If Not IsNothing(licSerialNumber1) Then
                            iRes = lic.Validate(licenceAktivatedStr(i), "", True)
                            SupportDate = lic.GetNextVerificationOfModule(licenceAktivatedStr(i))
                            If Today > SupportDate Then
                                iRes = lic.CheckModuleSubscription("TelteDex_20XX", licenceAktivatedStr(i), licSerialNumber1, True, False, "", "", False)
                            End If
                            licenceNextCheckStr(i) = "Onlinecheck : " & SupportDate.ToString
                            ' Activation needs code 0 and a module serial other than the one
                            ' excluded here. Any index above 3 clears noCNC, indices 2, 3, 5 and 6
                            ' clear noPrint, and indices 3 and 6 clear noOPT. Example: if only
                            ' modules 2 and 4 are valid, noCNC and noPrint become False while
                            ' noOPT stays True.
                            If iRes = 0 And licSerialNumber1 <> "J7F3U-35e9d-aCIDx-EWh7Z-QioDN-FRqD4" Then
                                licenceAktivated(i) = True
                                goOnly = False

                                ' Any activated module records SVPro as "1" in the license config,
                                ' which the offline branch can later read back.
                                lic.SetConfig("SVPro", "1", True)

                                'Module global sichtbar machen
                                If i > 3 Then noCNC = False
                                If i = 2 Or i = 3 Or i = 5 Or i = 6 Then noPrint = False
                                If i = 3 Or i = 6 Then noOPT = False

                            ElseIf iRes = 3018 Then
                                End
                            ElseIf iRes = 3001 Then
                                'kein update mehr möglich, Ablaufdatum des updates ist abgelaufen
                                'Download und Installation der vorliegenden Version ist akzeptabel. 
                                'Updates dieser akzeptabel Version bzw. neuer Versionen sind aber nicht mehr möglich.
                                End
                            ElseIf iRes = 5000 Then
                                ' Code 5000 shows a message and stops checking the remaining
                                ' modules. Codes 3018 and 3001 end the process at once with End,
                                ' and any other nonzero code marks the module inactive.
                                TelteDex2017.showMsgTelteDex("Ausgabenpaket nicht verfügbar!", "", True)
                                Exit For
                            Else
                                licenceAktivated(i) = False
                            End If
                        End If
                    End If
                Next

                ' A serial starting with this value opens the license viewer even after a
                ' successful validation.
                If licSerialNumber.StartsWith("nAFFN-37vC9-9CIDf-EWl76-XioCN-F09DR") Then
                    If isPointsVersion Then
                        iRes = lic.SetLicViewerButton(6, 2)
                    End If

                    lic.ShowLicViewer()
                End If


            End If

            ' Datum holds today's date, which becomes the leading part of the CRM note built
            ' further down.
            Dim Datum As Date = Today

            ' The serial, with the 64-bit flag, and the computer name reported by the library are
            ' recorded in the INI License section.
            INI.Schreiben("License", "Serialnumber", licSerialNumber & " - 64bit: " & is64bit, iniTelteDex)
            Dim compName = lic.GetLPComputername
            INI.Schreiben("License", "PCName", compName, iniTelteDex)

            TelteDex2017.writeLogFile("Info written to INI")
            ' The stored version is raised to at least 2026.19, and an empty value or one without
            ' a dot becomes 2020.22. Example: "2025.40" has major part 2025, which is below 2026,
            ' so it becomes "2026.19", while "2026.20" is kept. The string parts are compared with
            ' the numbers through implicit conversion.
            Dim sv2 = lic.GetConfig("Version")
            Dim svArray As String() = Split(sv2, ".")
            If sv2 = "" Then
                lic.SetConfig("Version", "2020.22", True)
            ElseIf svArray.Length < 2 Then
                lic.SetConfig("Version", "2020.22", True)
            ElseIf svArray(0) < 2026 Or (svArray(0) = 2026 And svArray(1) < 19) Then
                lic.SetConfig("Version", CStr(2026) & ".19", True)
            End If

            ' lastUsedVersion in the INI mirrors whatever version the config holds after the
            ' adjustment above.
            INI.Schreiben("License", "lastUsedVersion", lic.GetConfig("Version"), iniTelteDex)

            TelteDex2017.writeLogFile("Check for TC SNr")
            checkForTeltedexSerial()
            checkForInVIDOSerial()
            TelteDex2017.writeLogFile("Check Zoho :" & sLicPath)

            ' The CRM lookup runs only when online and when checkVersionOK(202438) returns True.
            ' The serial is appended to the lookup URL as SNrIN.
            If cabMath.checkVersionOK(202438) And isConnectedToInternet Then

                Dim requestromURL As String = urlAPIGetModulesFromSNr & "&SNrIN=" & licSerialNumber
                Try
                    Dim requestText = WebRequest.Create(requestromURL)
                    requestText.Method = "GET"

                    Dim responseText As WebResponse = requestText.GetResponse()

                    Using responseStream As IO.Stream = responseText.GetResponseStream()
                        Dim replyText As String = New IO.StreamReader(responseStream).ReadToEnd()
                        Dim splitServerReply As String()
                        ' Splitting on double quotes and taking index 9 yields the text between
                        ' the ninth and tenth quote characters of the reply. That text is a
                        ' semicolon list whose positions are read further down. A reply with fewer
                        ' than ten parts is shown raw in a message box instead.
                        splitServerReply = Split(replyText, """")
                        If splitServerReply.Length > 9 Then
                            snrModuleZoho = splitServerReply(9)
                            snrModuleZohoArray = Split(snrModuleZoho, ";")
                        Else
                            MsgBox(replyText.ToString)
                        End If
                    End Using
                    responseText.Close()

                    If snrModuleZohoArray.Length > 16 Then
                        apiNB = "snrModuleZohoArray(16)"
                    End If

                    TelteDex2017.writeLogFile("Zoho OK")

                Catch ex As Exception
                    ' A failed request or parse is shown and logged, and the CRM fields may then
                    ' stay unset. The checks after this block allow for that.
                    MsgBox("Zoho : " & ex.Message)
                    TelteDex2017.writeLogFile("Zoho nicht OK")

                End Try

            End If

            ' valCompany and valPartner are read from the license file first; the web branches
            ' below may replace valPartner.
            valCompany = lic.GetCustomer
            valPartner = lic.GetConfig("Partner")

            ' Each install code is later stored under its number in the fingerprint: 1 volume id,
            ' 4 NetBIOS name, 5 volume id with path, 9 volume, MAC and host, 11 USB stick, 13
            ' Windows id.
            valCopyProtection01 = lic.GetInstCode(LicProtector.LPCopyProtectEXE510.lpCPVolumeId)
            valCopyProtection04 = lic.GetInstCode(LicProtector.LPCopyProtectEXE510.lpCPNetBIOSName)
            valCopyProtection05 = lic.GetInstCode(LicProtector.LPCopyProtectEXE510.lpCPVolumeId_Path)
            valCopyProtection09 = lic.GetInstCode(LicProtector.LPCopyProtectEXE510.lpCPVolMacHost)
            valCopyProtection11 = lic.GetInstCode(LicProtector.LPCopyProtectEXE510.lpCPUSBStick)
            valCopyProtection13 = lic.GetInstCode(LicProtector.LPCopyProtectEXE510.lpCPWindowsID)

            ' The fingerprint has the form "1=…;4=…;5=…;9=…;11=…;13=…". The hardware checks near
            ' the end compare valCopyProtectionStr, as left by the data-loading calls in between,
            ' with strings rebuilt from these same six codes.
            valCopyProtectionStr = "1=" & valCopyProtection01 & ";" & "4=" & valCopyProtection04 & ";" & "5=" & valCopyProtection05 & ";" & "9=" & valCopyProtection09 & ";" & "11=" & valCopyProtection11 & ";" & "13=" & valCopyProtection13
            ' The CRM path is used only when online and when the list has at least 15 fields, so
            ' every index up to 9 read below exists. Index 15 is read only after its own length
            ' check.
            If Not snrModuleZohoArray Is Nothing Then
                If isConnectedToInternet And snrModuleZohoArray.Length >= 15 Then
                    useZoho = True
                End If
            End If
            ' An empty value keeps the ToString call in the log line below from failing when the
            ' lookup did not run.
            If snrModuleZoho Is Nothing Then
                snrModuleZoho = ""
            End If
            TelteDex2017.writeLogFile("Zoho :" & useZoho.ToString & "/" & snrModuleZoho.ToString)

            If useZoho Then
                ' The raw CRM string is cached in the INI, and field 1 greater than 1 marks the
                ' pro version.
                INI.Schreiben("License", "Zoho", snrModuleZoho, iniTelteDex)
                If Val(snrModuleZohoArray(1)) > 1 Then
                    isProVersion = True
                End If

                ' Any date field without a dash is replaced by 2050-01-01, which acts as "no date"
                ' here. Field 5 then never expires, and the trial notice below compares field 5
                ' with this same value to detect a real end date.
                If Not snrModuleZohoArray(4).Contains("-") Then
                    snrModuleZohoArray(4) = "2050-01-01"
                End If
                If Not snrModuleZohoArray(5).Contains("-") Then
                    snrModuleZohoArray(5) = "2050-01-01"
                End If
                If Not snrModuleZohoArray(2).Contains("-") Then
                    snrModuleZohoArray(2) = "2050-01-01"
                End If
                If Not snrModuleZohoArray(3).Contains("-") Then
                    snrModuleZohoArray(3) = "2050-01-01"
                End If

                ' Field 5 is the expiry date checked below, and field 4 is the last-start date
                ' compared with today. CDate parses both with the current culture.
                Dim datumStechenZC As Date = CDate(snrModuleZohoArray(5))
                Dim datumVorlauf As Date = CDate(snrModuleZohoArray(4))

                Dim aufforderungMsgRead As String = "Message gelesen!"
                Dim ausgabeNachricht As String = ""
                Dim nURLclick As String = "Hier klicken!"
                ' Field 7 is the message text, field 8 the link target and field 9 the link
                ' caption; "Hier klicken!" is the caption when field 9 is empty.
                If snrModuleZohoArray(9) <> "" Then
                    nURLclick = snrModuleZohoArray(9)
                End If


                ' A message is shown only when it is non-empty, not "null" and not already the
                ' read marker. After it is shown, ausgabeNachricht holds the marker, so the marker
                ' is reported back as read.
                If snrModuleZohoArray(7) <> "" And snrModuleZohoArray(7) <> aufforderungMsgRead And snrModuleZohoArray(7) <> "null" Then

                    TelteDex2017.showMsgTelteDex(snrModuleZohoArray(7), "TelteDex",
                                               True, nURLclick,
                                               snrModuleZohoArray(8))
                    ausgabeNachricht = aufforderungMsgRead
                End If

                ' Both dates are compared as the first ten characters of their default string
                ' form. They differ whenever the CRM's last-start date is not today, that is, on
                ' the day's first reported start.
                Dim jetzt As String = Mid(Today.ToString, 1, 10)

                Dim DatumLetzterStart As String = Mid(datumVorlauf.ToString, 1, 10)
                ' The executable's compile time is formatted with 12-hour hours (hh) and sent in
                ' the note.
                Dim compileDate As DateTime = GetLastCompileDate(Application.ExecutablePath)
                Dim AppCompileVersion As String = compileDate.ToString("dd.MM.yyyy.hh.mm.ss")

                Dim nToZohoDB As String
                ' The note is date/fingerprint/build time, with "/marker" at the end only when a
                ' message was shown in this run.
                nToZohoDB = Mid(Datum.ToString, 1, 10) & "/" & valCopyProtectionStr & "/" & AppCompileVersion & "/" & ausgabeNachricht
                If ausgabeNachricht = "" Then
                    nToZohoDB = Mid(Datum.ToString, 1, 10) & "/" & valCopyProtectionStr & "/" & AppCompileVersion
                End If
                ' The note, the serial and four of the six hardware codes are sent together as
                ' query parameters of a single URL.
                Dim goPutZohoWebsite As String = urlAPIPutTextInCRM & "&modulName=NoteSNr&textIn=" & nToZohoDB & "&SNrName=" & licSerialNumber &
                        "&CP4=" & valCopyProtection04 &
                        "&CP5=" & valCopyProtection05 &
                        "&CP11=" & valCopyProtection11 &
                        "&CP13=" & valCopyProtection13
                ' SNrLastStart is appended only when field 4 is not today, as yyyyMMdd with
                ' zero-padded month and day. For example, the 7th of March in year Y gives Y0307.
                If DatumLetzterStart <> jetzt Then
                    Dim todayYear As String = Today.Year.ToString
                    Dim todayMonth As String = Today.Month.ToString
                    Dim todayDay As String = Today.Day.ToString
                    If todayMonth.Length = 1 Then
                        todayMonth = "0" & todayMonth
                    End If
                    If todayDay.Length = 1 Then
                        todayDay = "0" & todayDay
                    End If
                    goPutZohoWebsite &= "&SNrLastStart=" & todayYear & todayMonth & todayDay
                End If
                If ausgabeNachricht = aufforderungMsgRead Then
                    goPutZohoWebsite &= "&SNrMessage=" & aufforderungMsgRead
                End If

                'CP info
                If licFileType = "USB" Then 'USB
                    ' All three branches append licFileType unchanged, so CP carries the value set
                    ' near the top of the method.
                    goPutZohoWebsite &= "&CP=" & licFileType
                ElseIf licFileType = "NET" Then 'Network
                    goPutZohoWebsite &= "&CP=" & licFileType
                Else
                    goPutZohoWebsite &= "&CP=" & licFileType
                End If

                ' The POST is sent only when it carries a last-start date or a read marker;
                ' otherwise no request is made. A failure shows a bilingual error message, and the
                ' startup continues.
                If goPutZohoWebsite.Contains("&SNrMessage=") Or goPutZohoWebsite.Contains("&SNrLastStart=") Then

                    Try
                        Dim request = WebRequest.Create(goPutZohoWebsite)
                        request.Method = "POST"

                        request.GetResponse().Close()


                    Catch ex As Exception
                        MsgBox("Fehler beim Zugriff auf Lizenz!" & vbCrLf &
                               "Error while connecting to license!")
                    End Try

                End If

                ' Past the expiry date in field 5, the process ends with End after a notice. That
                ' notice is the trial text when field 0 is 50 or more, and a short expiry message
                ' otherwise. Before expiry, a trial license, meaning field 0 of at least 50 with a
                ' real date in field 5, gets an information notice with its end date.
                If Today > datumStechenZC Then
                    If Val(snrModuleZohoArray(0)) >= 50 Then
                        Dim nachrichtOhneNutzung As String = "Die Testlizenz ist abgelaufen"
                        nachrichtOhneNutzung &= vbCrLf & "Deine 30-tägige Testphase mit dem Meisterplaner 3.0 ist beendet."
                        nachrichtOhneNutzung &= vbCrLf & vbCrLf & "Du möchtest weitermachen?"
                        nachrichtOhneNutzung &= vbCrLf & "Melde dich einfach kurz bei uns – per Mail oder Telefon. Wir freuen uns, dich weiter an Bord zu haben!"
                        nachrichtOhneNutzung &= vbCrLf & vbCrLf & "Erstmal nicht?"
                        nachrichtOhneNutzung &= vbCrLf & "Sag uns trotzdem gern Bescheid! Wir sind gespannt, was dir vielleicht gefehlt hat – und wie wir noch besser werden können."


                        TelteDex2017.showMsgTelteDex(nachrichtOhneNutzung, "Ablaufdatum", False, "Mehr Informationen findest du hier: https://planner.example/info/", "https://planner.example/info/")
                    Else
                        MsgBox("Lizenz ist abgelaufen!" & vbCrLf &
                               "License is expired!")
                    End If
                    End
                ElseIf Val(snrModuleZohoArray(0)) >= 50 And snrModuleZohoArray(5) <> "2050-01-01" Then 'Testlizenz

                    ' The end date is built from Day, Month and Year without padding, so it reads
                    ' like 5.3 plus the year, not 05.03.
                    Dim nachrichtTestlizenz As String = "Deine Testlizenz ist gültig bis zum " & datumStechenZC.Day & "." & datumStechenZC.Month & "." & datumStechenZC.Year
                    nachrichtTestlizenz &= vbCrLf & vbCrLf & "Du nutzt aktuell die kostenlose Testversion des Meisterplaner 3.0 – schön, dass du dabei bist!"
                    nachrichtTestlizenz &= vbCrLf & vbCrLf & "Nutze die verbleibende Zeit, um alle Funktionen in Ruhe kennenzulernen."
                    nachrichtTestlizenz &= vbCrLf & "Bei Fragen oder Feedback sind wir gerne für dich da."
                    nachrichtTestlizenz &= vbCrLf & vbCrLf & "Und danach?"
                    nachrichtTestlizenz &= vbCrLf & "Wenn du weitermachen möchtest, genügt ein kurzer Anruf oder eine E-Mail – wir schalten dir gerne eine Volllizenz frei."
                    nachrichtTestlizenz &= vbCrLf & vbCrLf & "Mehr Informationen findest du hier:"

                    TelteDex2017.showMsgTelteDex(nachrichtTestlizenz, "Ablaufdatum", True, "Mehr Informationen findest du hier: https://planner.example/info/", "https://planner.example/info/")

                End If
                ' Field 0 equal to 1 marks a points license, and field 15, when present, gives the
                ' AI credit count.
                If Val(snrModuleZohoArray(0)) = 1 Then
                    isPointsVersion = True
                End If
                If snrModuleZohoArray.Length > 15 Then
                    currentAICredits = CLng(Val(snrModuleZohoArray(15)))
                End If
                ' For a points license outside demo, when newSerialnumber is set, the current web
                ' count is removed by its absolute value and the count stored in the license under
                ' TCPTS/TLI is added. That stored value is then set to 11, and currentPoints is
                ' read again. The same block appears in the getData branch below.
                If isPointsVersion And Not isDemo Then
                    Dim oldPOINTS As Long = lic.GetVal("TCPTS", "TLI")
                    Dim newPOINTS As Long = getPOINTS()
                    If newSerialnumber Then
                        deletePOINTS(CStr(Math.Abs(newPOINTS)))
                        addPOINTS(oldPOINTS)
                    End If
                    iRes = lic.SetVal("TCPTS", "TLI", 11)

                    isWebPoints = True
                    currentPoints = getPOINTS()
                Else
                    currentPoints = getPOINTS()
                End If

                'Zugriff auf Module über CP / Appdata/roaming...ini
                checkValModulePartnerZoho(snrModuleZohoArray)

                TelteDex2017.writeLogFile("Zoho end")

                ' A blacklist value of "1" from the CRM data ends the process immediately.
                If valBlacklist = "1" Then
                    MsgBox("Lizenz ist gesperrt!" & vbCrLf &
                           "License is blocked!")
                    End
                End If
            ElseIf isConnectedToInternet And isConnectedToBrararioWEB And Not (serialNumberHTTP = "H2FFO-37vC9-9CIDc-EWl76-CioCN-Fz9Dh") And Not (serialNumberHTTP = "yMIFg-37vC9-9ChDQ-EWl76-bioCN-FV9DR") Then
                ' Without CRM data but with connectivity, getData supplies the val* fields. The
                ' two hard-coded serials excluded in the condition above skip this path and reach
                ' the fixed full unlock in the offline branch.
                getData()

                If isPointsVersion And Not isDemo Then
                    Dim oldPOINTS As Long = lic.GetVal("TCPTS", "TLI")
                    Dim newPOINTS As Long = getPOINTS()
                    If newSerialnumber Then
                        deletePOINTS(CStr(Math.Abs(newPOINTS)))
                        addPOINTS(oldPOINTS)
                    End If
                    iRes = lic.SetVal("TCPTS", "TLI", 11)

                    isWebPoints = True
                    currentPoints = getPOINTS()
                Else
                    currentPoints = getPOINTS()
                End If

                TelteDex2017.writeLogFile("Internet/BrararioWEB")
                ' isProVersion is recomputed here. It becomes True for SVPro "1" outside demo, or
                ' when a module validated with a serial and the partner is neither Go nor Design
                ' only.
                isProVersion = False
                If valSVPro = "1" And Not isDemo Then 'WartungsPro
                    isProVersion = True
                ElseIf Not goOnly And Not licSerialNumber1 = "" And Not (valPartner = "TelteDex Go") And Not (valPartner = "TelteDex Design only") Then
                    isProVersion = True
                End If

                ' The points partner, and the Abo partner with no stored module, are forced to
                ' module "0", so the stored-module path below handles them.
                If valPartner = "BrararioPOINTS" Then
                    valModule = "0"
                ElseIf valPartner = "TelteDex Abo" And valModule = "" Then
                    valModule = "0"
                End If

                ' With no stored module, one is derived from the flags the module loop left. Codes
                ' 1 to 3 mean no CNC and codes 4 to 6 mean CNC, each in the order basic, print,
                ' print plus optimisation. Example: noPrint False, noOPT True and noCNC False give
                ' "5". The result is saved with SVPro "1"; nothing is derived while goOnly is
                ' still True.
                If valModule = "" Then
                    If Not goOnly Then
                        If Not noPrint And Not noOPT Then
                            If noCNC Then
                                valModule = "3"
                            Else
                                valModule = "6"
                            End If
                        ElseIf Not noPrint Then
                            If noCNC Then
                                valModule = "2"
                            Else
                                valModule = "5"
                            End If
                        Else
                            If noCNC Then
                                valModule = "1"
                            Else
                                valModule = "4"
                            End If
                        End If
                        If valPartner = "TelteDex Go" Then
                            valPartner = "TelteDex"
                        End If
                        isProVersion = True
                        valSVPro = "1"
                        saveData()
                    End If
                Else
                    ' With a stored module, the flags are rebuilt from that module instead of from
                    ' the loop. Design only keeps goOnly and sets noPartlist, Go and POINTS keep
                    ' goOnly, and Abo and PelraTo have their own rules. Every other partner maps
                    ' the numeric module code.
                    goOnly = True
                    If valPartner = "TelteDex Design only" Then
                        noPartlist = True
                    ElseIf Not (valPartner = "TelteDex Go") AndAlso Not (valPartner = "BrararioPOINTS") Then
                        If valPartner = "TelteDex Abo" Then
                            goOnly = False
                            noCNC = True
                            noOPT = True
                            no2D = True
                            no3D = True
                            ' Abo first sets all four restrictions. Module 20 then enables 2D,
                            ' module 30 enables optimisation and 3D, and module 10 leaves the
                            ' restrictions in place.
                            If valModule = 10 Then
                            ElseIf valModule = 20 Then
                                no2D = False
                            ElseIf valModule = 30 Then
                                noOPT = False
                                no3D = False
                            End If
                        ElseIf valPartner = "PelraTo" Then 'Teltedex PelraTo

                            startPelraTo = True
                            goOnly = False
                            noPrint = False
                            noOPT = False

                        Else
                            ' Codes below 4 keep noCNC set. Code 0 is the Go level, 1 and 4 are
                            ' basic, 2 and 5 add print, and 3, 6, 7 and 9 add print and
                            ' optimisation. Codes from 2 upward force SVPro "1". valModule is a
                            ' string here and is compared with numbers through implicit
                            ' conversion.
                            If valModule < 4 Then
                                noCNC = True
                            Else
                                noCNC = False
                            End If

                            If valModule = 0 Then 'GO
                                goOnly = True
                                noPrint = True
                                noOPT = True
                                noPartlist = True
                                If valSVPro = "1" Then
                                    isProVersion = True
                                Else
                                    isProVersion = False
                                End If

                            ElseIf valModule = 1 Or valModule = 4 Then
                                goOnly = False
                                noPrint = True
                                noOPT = True
                                If valSVPro = "1" Then
                                    isProVersion = True
                                Else
                                    isProVersion = False
                                End If
                            ElseIf valModule = 2 Or valModule = 5 Then
                                goOnly = False
                                noPrint = False
                                noOPT = True
                                isProVersion = True
                                valSVPro = "1"
                            ElseIf valModule = 3 Or valModule = 6 Or valModule = 7 Or valModule = 9 Then
                                goOnly = False
                                noPrint = False
                                noOPT = False
                                isProVersion = True
                                valSVPro = "1"
                            End If
                        End If
                    End If
                    ' After the mapping, Go-level or basic modules still count as pro when SVPro
                    ' is "1".
                    If (goOnly Or valModule = 0 Or valModule = 1 Or valModule = 4) AndAlso valSVPro = "1" Then
                        isProVersion = True
                    End If
                End If

                ' A missing partner is filled by the first matching case: PSS customer, demo, CUP,
                ' box, points, Go, and otherwise TelteDex. A Net or USB license then gets " - NET"
                ' or " - USB" appended, and newSerialnumber replaces the whole name. Each case
                ' writes both hotline flags to the INI, and the result is saved.
                If valPartner = "" Then
                    valPartner = "TelteDex"
                    If isPinnKunde(licSerialNumber) Then
                        INI.Schreiben("Hotline", "PSS", "1", iniTelteDex)
                        INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                        valPartner = "PSS"
                    ElseIf isDemo Then
                        INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                        INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                        valPartner = "Demo"
                    ElseIf isBrararioCUP2020 Then
                        INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                        INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                        valPartner = "BrararioCUP_2020"
                    ElseIf startBox Then
                        INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                        INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                        valPartner = "Box"
                    ElseIf isPointsVersion Then
                        INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                        INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                        valPartner = "BrararioPOINTS"
                    ElseIf goOnly Then
                        INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                        INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                        valPartner = "TelteDex Go"
                    End If

                    If licFileType = "Net" Then
                        INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                        INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                        valPartner = valPartner & " - NET"
                    ElseIf licFileType = "USB" Then
                        INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                        INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
                        valPartner = valPartner & " - USB"
                    End If

                    If newSerialnumber Then
                        valPartner = "TelteDex - new entry"
                    End If

                    saveData()
                End If
                ' Go and POINTS partners always end in Go mode, and isProVersion then depends only
                ' on SVPro.
                If valPartner = "TelteDex Go" Or valPartner = "BrararioPOINTS" Then
                    goOnly = True
                    If valSVPro = "1" Then
                        isProVersion = True
                    Else
                        isProVersion = False
                    End If
                End If

                ' The web values are copied into the license config together with today as
                ' lastCheck. The offline branch restores these values and measures its grace
                ' period from lastCheck.
                lic.SetConfig("Date_1", valDate1, True)
                lic.SetConfig("Date_2", valDate2, True)
                lic.SetConfig("SV", valSV, True)
                lic.SetConfig("SVPro", valSVPro, True)
                lic.SetConfig("Blacklist", valBlacklist, True)
                lic.SetConfig("Module", valModule, True)
                lic.SetConfig("Partner", valPartner, True)
                lic.SetConfig("SVVersion", CStr(valSVVersion), True)


                lic.SetConfig("lastCheck", CStr(Today), True)
                lic.SetConfig("Firma", valCompany, True)
                lic.SetConfig("User", valUser, True)

            Else
                'TelteDex gestartet ohne internet!
                If licSerialNumber = "GOOD1-LUCK1-WITH1-THE11-DEMO1-!!!!!" Then
                    ' An offline start with the placeholder serial cannot continue; it shows the
                    ' connect-to-internet message and ends.
                    TelteDex2017.showMsgTelteDex(useLanguage.msgConnectToInternet, licSerialNumber.ToString, True)
                    End
                ElseIf serialNumberHTTP = "H2FFO-37vC9-9CIDc-EWl76-CioCN-Fz9Dh" Or serialNumberHTTP = "yMIFg-37vC9-9ChDQ-EWl76-bioCN-FV9DR" Then
                    ' The two hard-coded serials get every feature, module 6 and a fixed SVVersion
                    ' without any web check, and these values are written into the license config.
                    goOnly = False
                    noPrint = False
                    noCNC = False
                    noOPT = False
                    valSVVersion = "202552"
                    isProVersion = True
                    valPartner = "TelteDex"
                    valModule = 6
                    lic.SetConfig("Date_1", valDate1, True)
                    lic.SetConfig("Date_2", valDate2, True)
                    lic.SetConfig("SV", valSV, True)
                    lic.SetConfig("SVPro", valSVPro, True)
                    lic.SetConfig("Blacklist", valBlacklist, True)
                    lic.SetConfig("Module", valModule, True)
                    lic.SetConfig("Partner", valPartner, True)
                    lic.SetConfig("SVVersion", CStr(valSVVersion), True)
                    lic.SetConfig("lastCheck", CStr(Today), True)
                    lic.SetConfig("Firma", valCompany, True)
                    lic.SetConfig("User", valUser, True)

                Else
                    ' The offline grace period is 10 days by default and 30 days for the two
                    ' serials listed. It is 1000 days when the internet is reachable but
                    ' isConnectedToBrararioWEB is False, and lastCheck is then refreshed to today;
                    ' lastCh was read before that refresh.
                    Dim lastCheckDate As Date = Today
                    Dim lastCh As String = lic.GetConfig("lastCheck")
                    Dim maxOfflineDays As Integer = 10
                    If serialNumberHTTP = "gOFFW-37vC9-9CIDD-EWl76-pioCN-FA9DB" Or serialNumberHTTP = "jmFFF-37vC9-9CID8-EWl76-9ioCN-Fu9Dl" Then
                        maxOfflineDays = 30
                    End If
                    If isConnectedToBrararioWEB = False And isConnectedToInternet Then
                        maxOfflineDays = 1000
                        lic.SetConfig("lastCheck", CStr(Today), True)
                    End If
                    TelteDex2017.writeLogFile("Offline Last Check:" & lastCh)
                    ' A lastCheck later than today counts as a clock set back and ends the
                    ' process. An interval longer than the grace period restricts the program to
                    ' Go mode. Example: with a 10-day grace, a lastCheck 12 days ago gives Go
                    ' mode, while 5 days ago restores features from the stored Module code.
                    ' isProVersion is cleared first and set again only for modules 6, 5, 3 and 2,
                    ' or for stored SVPro "1".
                    If lastCh <> "" Then
                        lastCheckDate = CDate(lastCh)
                        isProVersion = False
                        If Today.Subtract(lastCheckDate) < TimeSpan.FromDays(0) Then
                            TelteDex2017.showMsgTelteDex(useLanguage.msgDateBeforeLicFile, licSerialNumber.ToString, True)
                            End
                        ElseIf Today.Subtract(lastCheckDate) > TimeSpan.FromDays(maxOfflineDays) Then
                            TelteDex2017.showMsgTelteDex(useLanguage.msgConnectToInternet, licSerialNumber.ToString & " (" & maxOfflineDays & ")", True)
                            goOnly = True
                            noCNC = True
                            noPrint = True
                            noOPT = True
                        ElseIf lic.GetConfig("Module") = "6" Then 'Alles nur Wartungspro
                            goOnly = False
                            noCNC = False
                            noPrint = False
                            noOPT = False
                            isProVersion = True
                        ElseIf lic.GetConfig("Module") = "5" Then 'hybrid+2d
                            goOnly = False
                            noCNC = False
                            noPrint = False
                            noOPT = False
                            isProVersion = True

                        ElseIf lic.GetConfig("Module") = "4" Then 'hybrid+KAPPA
                            goOnly = False
                            noCNC = False
                            noPrint = False
                            noOPT = True

                        ElseIf lic.GetConfig("Module") = "3" Then 'CNC+hybrid+2d
                            goOnly = False
                            noCNC = True
                            noPrint = False
                            noOPT = False
                            isProVersion = True
                        ElseIf lic.GetConfig("Module") = "2" Then '2d
                            goOnly = False
                            noCNC = True
                            noPrint = False
                            noOPT = False
                            isProVersion = True
                        ElseIf lic.GetConfig("Module") = "1" Then  'nurKAPPA
                            goOnly = False
                            noCNC = True
                            noPrint = False
                            noOPT = True
                        ElseIf lic.GetConfig("SVPro") = "1" Then

                            isProVersion = True

                        End If
                    Else
                        ' A license without a stored lastCheck starts its grace period today and
                        ' keeps the flags the module loop set.
                        lic.SetConfig("lastCheck", CStr(Today), True)
                    End If
                End If
            End If
            TelteDex2017.writeLogFile("License found")

            ' These per-partner settings run on every path and override the branches above. Points
            ' and Demo read the web point count again, PSS and Tetris set their own hotline INI
            ' flag to 1, and any partner not listed clears the points and demo flags.
            If valPartner = "BrararioPOINTS" Then
                isPointsVersion = True
                isDemo = False
                goOnly = True
                TelteDex2017.ButtonItem22.Visible = True
                TelteDex2017.ButtonItem23.Visible = True
                TelteDex2017.LabelX3.Visible = True
                isWebPoints = True
                currentPoints = getPOINTS()

                INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
            ElseIf valPartner = "Demo" Then
                isPointsVersion = True
                isDemo = True
                isWebPoints = True
                currentPoints = getPOINTS()

                INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
            ElseIf valPartner = "PSS" Then
                isPointsVersion = False
                isDemo = False
                INI.Schreiben("Hotline", "PSS", "1", iniTelteDex)
                INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
            ElseIf valPartner = "TelteDex Go" Then
                isPointsVersion = False
                isDemo = False
                goOnly = True
                noCNC = True
                noPrint = True
                noOPT = True
                INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
            ElseIf valPartner = "Box" Then
                startBox = True
                isPointsVersion = False
                isDemo = False
                INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
            ElseIf valPartner = "PelraTo" Then 'Teltedex PelraTo

                startPelraTo = True
                goOnly = False
                noPrint = False
                noOPT = False

            ElseIf valPartner = "PelraToKunde" Then 'Teltedex PelraTo

                startPelraTo = True
                startPelraToCustomer = True
                noCNC = True
                goOnly = False
                noPrint = True
                noOPT = True

            ElseIf valPartner = "Norvovex Light" Then
                isLight = True
                isPointsVersion = False
                isDemo = False
                noCNC = False
                goOnly = False
                noPrint = True
                noOPT = True
                no2D = True
                no3D = True
                INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
            ElseIf valPartner = "RendaRa Light" Then
                isLight = True
                isPointsVersion = False
                isDemo = False
                noPrint = True
                noOPT = True
                no2D = True
                no3D = True
                INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
            ElseIf valPartner = "Tetris" Then
                INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                INI.Schreiben("Hotline", "Tetris", "1", iniTelteDex)
            Else
                isPointsVersion = False
                isDemo = False
                INI.Schreiben("Hotline", "PSS", "0", iniTelteDex)
                INI.Schreiben("Hotline", "Tetris", "0", iniTelteDex)
            End If

            ' The service factor is set only when checkVersionOK(202114) returns True: 0.25 with
            ' SVPro and 0.6 with plain SV. Otherwise factorService keeps its previous value.
            If cabMath.checkVersionOK(202114) Then
                If valSVPro = "1" Then
                    factorService = 0.25
                ElseIf valSV = "1" Then
                    factorService = 0.6
                End If
            End If

            TelteDex2017.writeLogFile("Modules found")

            If licFileType = "Net" Then
                ' If the stored fingerprint of a network license has no "4=" entry, it is rebuilt
                ' from the current codes and saved.
                If valCopyProtectionStr.Contains("4=") Then
                    Dim numberOfComputers As String() = Split(Split(valCopyProtectionStr, "4=").Last, ";")

                    If numberOfComputers.Length > 0 And Not serialNumberHTTP = "Q6FFd-37vC9-9CJDR-EWl76-5ioCN-Fr9DF" Then
                        If Not numberOfComputers(0) = valCopyProtection04 Then
                        End If
                    End If
                Else
                    valCopyProtectionStr = "1=" & valCopyProtection01 & ";" & "4=" & valCopyProtection04 & ";" & "5=" & valCopyProtection05 & ";" & "9=" & valCopyProtection09 & ";" & "11=" & valCopyProtection11 & ";" & "13=" & valCopyProtection13
                    saveData()
                End If

            ElseIf licFileType = "USB" Then
                ' For USB, the value after "11=" up to the next semicolon must equal the stick
                ' code read now; for example, "…;11=ABC;13=…" gives "ABC". A mismatch shows both
                ' values and calls endMyApp, and a fingerprint without "11=" is rebuilt and saved.
                If valCopyProtectionStr.Contains("11=") Then
                    Dim numberOfUSBstick As String() = Split(Split(valCopyProtectionStr, "11=").Last, ";")
                    If numberOfUSBstick.Length > 0 Then
                        If Not numberOfUSBstick(0) = valCopyProtection11 Then
                            TelteDex2017.showMsgTelteDex("Falsche Hardware-ID!" & vbCrLf & numberOfUSBstick(0) & "/" & valCopyProtection11, licSerialNumber.ToString, True)
                            endMyApp()
                        End If
                    End If
                Else
                    valCopyProtectionStr = "1=" & valCopyProtection01 & ";" & "4=" & valCopyProtection04 & ";" & "5=" & valCopyProtection05 & ";" & "9=" & valCopyProtection09 & ";" & "11=" & valCopyProtection11 & ";" & "13=" & valCopyProtection13
                    saveData()
                End If
            Else
                'STANDARD SINGLE LICENSE ##

                If Not (serialNumberHTTP = "H2FFO-37vC9-9CIDc-EWl76-CioCN-Fz9Dh" Or serialNumberHTTP = "yMIFg-37vC9-9ChDQ-EWl76-bioCN-FV9DR") Then 'Reseller

                    ' Single licenses skip the hardware check for the two reseller serials, the
                    ' Tetris serial and the placeholder serial. The Tetris WEB serial instead gets
                    ' every feature.
                    If Not serialNumberHTTP = "enFFR-37vC9-9CIDj-EWl76-sioCN-F19Dq" Then 'Tetris
                        If serialNumberHTTP = "uDFFk-37vC9-9CIDv-EWl76-8ioCN-FB9Dd" Then 'Tetris WEB
                            isPointsVersion = False
                            isDemo = False
                            goOnly = False
                            noCNC = False
                            noPrint = False
                            noOPT = False
                        Else
                            If licSerialNumber <> "GOOD1-LUCK1-WITH1-THE11-DEMO1-!!!!!" Then

                                ' When the stored fingerprint has "5=" and "13=" entries, it must
                                ' start with the string rebuilt now, all six codes in the same
                                ' order, or the app ends. Without these entries it is replaced by
                                ' the current codes and saved, so the next start checks against
                                ' this machine.
                                If valCopyProtectionStr.Contains("5=") And valCopyProtectionStr.Contains("13=") Then

                                    Dim valCopyProtectionStr01 As String = "1=" & valCopyProtection01 & ";" & "4=" & valCopyProtection04 & ";" & "5=" & valCopyProtection05 & ";" & "9=" & valCopyProtection09 & ";" & "11=" & valCopyProtection11 & ";" & "13=" & valCopyProtection13
                                    If Not valCopyProtectionStr.StartsWith(valCopyProtectionStr01) Then
                                        TelteDex2017.showMsgTelteDex("Falsche Hardware-ID!" & vbCrLf & valCopyProtectionStr01 & vbCrLf & valCopyProtectionStr, licSerialNumber.ToString, True)
                                        endMyApp()
                                    End If

                                Else
                                    valCopyProtectionStr = "1=" & valCopyProtection01 & ";" & "4=" & valCopyProtection04 & ";" & "5=" & valCopyProtection05 & ";" & "9=" & valCopyProtection09 & ";" & "11=" & valCopyProtection11 & ";" & "13=" & valCopyProtection13
                                    saveData()
                                End If
                            End If
                        End If
                    End If

                End If

            End If

            ' For a demo, valDate1 gains one entry per calendar day, skipped when today's short
            ' date already appears in it; other licenses keep only the latest start. Both paths
            ' save.
            If isDemo Then
                If Not valDate1.Contains(Today.ToShortDateString) Then
                    valDate1 = valDate1 & ";" & nowAsString()
                End If
                saveData()
            Else
                valDate1 = nowAsString()
                saveData()
            End If

            ' SVVersion holds the year followed by a two-digit number; for example, "202552" is
            ' shown as "2025.52". A stored value above 202000 and below 202619 shows the update
            ' message. The process continues only when the message form's text ends with "##!!TC",
            ' and SVVersion is then set to 202619; otherwise endMyApp is called.
            If Val(lic.GetConfig("SVVersion")) > 202000 Then
                If Val(lic.GetConfig("SVVersion")) < Val(CStr(2026) & "19") Then

                    Dim versionsName As String = CStr(2026) & "19"

                    TelteDex2017.showMsgTelteDex(useLanguage.msgNoLicenseForV & " : V" & CStr(2026) & ".19." & vbCrLf &
                                               "Max.: V" & Mid(lic.GetConfig("SVVersion"), 1, 4) & "." & Mid(lic.GetConfig("SVVersion"), 5) & vbCrLf &
                                               vbCrLf &
                                               useLanguage.msgBuyUpdate &
                                               vbCrLf,
                                                licSerialNumber.ToString, True,
                                                useLanguage.msgBuyUpdateShop,
                                                True, versionsName)
                    If MsgForm.TextBox1.Text.EndsWith("##!!TC") Then
                        lic.SetConfig("SVVersion", versionsName, True)
                    Else
                        endMyApp()
                    End If
                End If
            End If

            ' Dispose of the Licence Protector object
            lic.Quit()
            ' Setting lic to Nothing here means the Quit after the Try runs only when the Catch
            ' path left the object in place.
            lic = Nothing

        Catch exc As Exception

            Dim Datum As Date = Today
            ' The Catch applies the same clock-back and grace rules as the offline branch, with a
            ' fixed 10 days. It then shows the error and opens the license viewer.
            Dim lastCh As String = lic.GetConfig("lastCheck")
            If lastCh <> "" Then
                Datum = CDate(lastCh)
                isProVersion = False
                If Today.Subtract(Datum) < TimeSpan.FromDays(0) Then
                    TelteDex2017.showMsgTelteDex(useLanguage.msgDateBeforeLicFile, licSerialNumber.ToString, True)
                    End
                ElseIf Today.Subtract(Datum) > TimeSpan.FromDays(10) Then
                    TelteDex2017.showMsgTelteDex(useLanguage.msgConnectToInternet, licSerialNumber.ToString, True)
                    goOnly = True
                    noCNC = True
                    noPrint = True
                    noOPT = True
                ElseIf lic.GetConfig("SVPro") = "1" Then
                    isProVersion = True
                End If
            Else
                lic.SetConfig("lastCheck", CStr(Today), True)
            End If

            TelteDex2017.showMsgTelteDex("Error validating licence: " & exc.Message, "", True)

            If isPointsVersion Then
                iRes = lic.SetLicViewerButton(6, 2)
            End If

            lic.ShowLicViewer()
        End Try
        If Not IsNothing(lic) Then
            lic.Quit()
        End If

        ' A blacklisted serial, or any positive valBlacklist, reads the server message, shows the
        ' locked notice and ends the app.
        If checkBlacklist(licSerialNumber) Or Val(valBlacklist) > 0 Then
            readMessageFromURL()
            TelteDex2017.showMsgTelteDex(licSerialNumber & " : " & useLanguage.msgLicenseIsLocked, "", True)
            endMyApp()
        End If

        ' The online version check runs unless AutoCheck is "0" in the INI.
        If (Not INI.Lesen("Version", "AutoCheck", iniTelteDex) = "0") And isConnectedToInternet Then
            readVersionFromURL(0)
        End If

        ' With CheckForBeta set to 1, the local executable's last write time is compared with the
        ' copy on the S: share. A newer copy there shows a notice, and an unreachable path shows a
        ' not-found message.
        If INI.Lesen("Path", "CheckForBeta", iniTelteDex) = "1" Then
            Dim fi As New System.IO.FileInfo(Application.StartupPath & "\TelteDex.exe")
            Dim dtOldExeFile As Date = fi.LastWriteTime

            Try
                Dim fi2 As New System.IO.FileInfo("S:\TelteDex\3DGENERATOR\Aktuelle Version\TelteDex.exe")
                Dim dtNewExeFile As Date = fi2.LastWriteTime
                If dtOldExeFile < dtNewExeFile Then
                    TelteDex2017.showMsgTelteDex("Neue exe auf Server!", "", True)
                End If

            Catch ex As Exception
                TelteDex2017.showMsgTelteDex("S:\TelteDex\3DGENERATOR\Aktuelle Version\TelteDex.exe" & vbCrLf &
                                           "Nicht gefunden!", "", True)
            End Try


        End If

        ' A valUser starting with this prefix enables the Top Kitchen variant.
        If valUser.StartsWith("Top Kitchen Design") Then
            isTopKitchenVersion = True
        End If

        If Today.Month >= 10 And Today.Day <= 31 And Today.Year = 2022 And valSVVersion = "209999" Then 'setting Time expired
            isPointsVersion = False
            isDemo = False
            goOnly = False
            noCNC = False
            noPrint = False
            noOPT = False
        End If

        ' Online starts read the server message. Offline, a serial recognised by
        ' checkForTeltedexSerial gets every feature unless it was also typed in. A typed serial
        ' that is not recognised ends the process.
        If isConnectedToInternet Then
            readMessageFromURL()
        Else
            If Not (isTelteDexSerialnumber And serialEntered) Then
                If isTelteDexSerialnumber Then
                    isPointsVersion = False
                    isDemo = False
                    goOnly = False
                    noCNC = False
                    noPrint = False
                    noOPT = False
                    isProVersion = True

                ElseIf serialEntered Then
                    MsgBox("Falsche Seriennummer!")
                    End
                End If
            End If
        End If

        TelteDex2017.writeLogFile("protectAPP done")

    End Function


End Module
