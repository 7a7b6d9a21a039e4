' Checks a download server for a newer program version, a local sync package and server-side
' messages, and compares server dates with a date passed in by the caller. It also uploads a file
' by FTP and reads support tickets from the Zoho Desk API. The version and message readers split
' their downloaded text on carriage returns into the shared globalVars.newTelteDexInfo array, so
' whichever of them ran last owns its contents. Settings such as the local sync path, the last
' sync ID and the last shown messages are read and written through INI.Lesen and INI.Schreiben in
' the file at globalVars.iniTelteDex. getTokenBearerZoho has to run before getDataZoho or
' getDataZohoByMail, because both send the token it stores in globalVars.BearerTokenZoho.
Imports solriBex.cabConstants
Imports Newtonsoft.Json.Linq

Partial Module protectAPP

    ''' <summary>
    ''' When manualCheck is 1 and nothing newer exists, a "no update" box is shown. Any other value
    ''' takes the local sync path instead, if one is configured.
    ''' </summary>
    Public Sub readVersionFromURL(manualCheck As Integer)
        Dim convertedString As String

        ' Demo builds and the startPelraTo mode return before any network access, so ButtonItem249
        ' keeps whatever state it already had.
        If globalVars.isDemo Then
            Exit Sub
        End If

        If globalVars.startPelraTo Then
            Exit Sub
        End If

        Dim URLAdress = "https://www.cadvendor.example/media/downloads/TelteDex20XX.txt"
        Dim client As New System.Net.WebClient
        ' ServicePointManager is process-wide, so this forces TLS 1.2 for every later connection
        ' in the program, not only for this client.
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

        ' The address assigned above is replaced here, so only this one is read.
        URLAdress = "https://download.cadvendor.example/media/downloads/TelteDex20XX.txt"

        Try
            Dim sr As New IO.StreamReader(client.OpenRead(URLAdress))
            convertedString = sr.ReadToEnd
            sr.Dispose()
        Catch ex As Exception
            ' On a failed read, the error text and URL are shown unless the serial number equals
            ' one particular value. Either way execution carries on to the split below.
            If globalVars.serialNumberHTTP = "SERIAL-PLACEHOLDER-1" Then
            Else
                TelteDex2017.showMsgTelteDex(ex.Message & vbCrLf & URLAdress, "", True)
            End If
        End Try

        ' Splitting only on carriage returns leaves a leading linefeed on every line after the
        ' first of a CRLF file. Val strips linefeeds, so a second line of vbLf & "20" gives 20,
        ' and Mid(...,2) further down drops that character.
        globalVars.newTelteDexInfo = Split(convertedString, Chr(13))
        ' The button is hidden first. Only the update branch or the news branch below makes it
        ' visible again.
        TelteDex2017.ButtonItem249.Enabled = False
        TelteDex2017.ButtonItem249.Visible = False

        ' The server file needs at least three lines before the first two are read as main and sub
        ' version numbers.
        If globalVars.newTelteDexInfo.Length > 2 Then
            globalVars.newVersionMainNo = Val(globalVars.newTelteDexInfo(0))
            globalVars.newVersionSubNo = Val(globalVars.newTelteDexInfo(1))

            ' And binds tighter than Or, so this reads (sub > 19 And main = 2026) Or main > 2026,
            ' compared against the built-in version 2026/19. For example, 2026/20 and 2027/1 offer
            ' an update, while 2026/19 does not.
            If globalVars.newVersionSubNo > 19 And globalVars.newVersionMainNo = 2026 Or globalVars.newVersionMainNo > 2026 Then
                If MessageBox.Show(globalVars.useLanguage.msgUpdateAvailable & vbCrLf & globalVars.newVersionMainNo & "/" & globalVars.newVersionSubNo & vbCrLf & globalVars.useLanguage.msgYourVersion & ": " & vbCrLf & 2026 & "/" & 19 & vbCrLf & vbCrLf & msgUpdateRunterladen, "Update", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly) = DialogResult.Yes Then
                    Try
                        ' The update page is chosen by the Hotline flags in order: Tetris, then
                        ' PSS, then the UI language, where a nameLang containing "de-" selects the
                        ' German page.
                        If INI.Lesen("Hotline", "Tetris", globalVars.iniTelteDex) = "1" Then
                            System.Diagnostics.Process.Start("https://cadvendor-global.example/teltedex-update-eng")
                        ElseIf INI.Lesen("Hotline", "PSS", globalVars.iniTelteDex) = "1" Then
                            System.Diagnostics.Process.Start("https://download.cadvendor.example/media/TelteDex20XX/UpdateTelteDex.html")
                        Else
                            If globalVars.nameLang.Contains("de-") Then
                                System.Diagnostics.Process.Start("https://de.cadvendor.example/teltedex-update-de")
                            Else
                                System.Diagnostics.Process.Start("https://cadvendor-global.example/teltedex-update-eng")
                            End If
                        End If

                    Catch ex As Exception
                        ' If no browser could be started, the user is shown the address to enter
                        ' manually.
                        TelteDex2017.showMsgTelteDex(msgSeiteNichtGeoeffnet & vbCrLf & msgAdresseEingeben & vbCrLf & "https://de.cadvendor.example/teltedex-update-de", "", True)
                    End Try
                    End
                End If
                TelteDex2017.ButtonItem249.Enabled = True
                TelteDex2017.ButtonItem249.Visible = True
                ' A declined update turns the button into a reminder. For example, 2026 and 20
                ' give the label "UPDATE V2026.20".
                TelteDex2017.ButtonItem249.Text = "UPDATE V" & globalVars.newVersionMainNo & "." & globalVars.newVersionSubNo
            Else
                If manualCheck = 1 Then
                    MsgBox(globalVars.useLanguage.msgNoUpdateAvailable & vbCrLf & vbCrLf & globalVars.useLanguage.msgYourVersion & ": " & vbCrLf & 2026 & "/" & 19, vbOKOnly, "Update")
                Else
                    ' The local sync runs only when SyncPath is set. File names are appended to it
                    ' directly, so the path must already end with a separator.
                    If INI.Lesen("UpdateLocal", "SyncPath", globalVars.iniTelteDex) <> "" Then
                        URLAdress = INI.Lesen("UpdateLocal", "SyncPath", globalVars.iniTelteDex) & "SyncID.txt"

                        Try
                            Dim sr As IO.StreamReader
                            sr = New IO.StreamReader(client.OpenRead(URLAdress))
                            convertedString = sr.ReadToEnd
                            sr.Dispose()
                        Catch ex As Exception
                            TelteDex2017.showMsgTelteDex(ex.Message & vbCrLf & URLAdress, "", True)
                            ' If the remote ID cannot be read, it is taken as 999999. The download
                            ' below then runs whenever the stored SyncID is lower than that.
                            convertedString = "999999"
                        End Try

                        ' The IDs are compared as numbers. For example, a stored 41 and a remote
                        ' "42" start the download.
                        If Val(INI.Lesen("UpdateLocal", "SyncID", globalVars.iniTelteDex)) < Val(convertedString) Then
                            Dim TempFileName, TempFileNameEXE, RemoteFileZip As String
                            TempFileName = Application.StartupPath & "\TempFile.zip"
                            TempFileNameEXE = Application.StartupPath & "\TempFile.exe"
                            RemoteFileZip = INI.Lesen("UpdateLocal", "SyncPath", globalVars.iniTelteDex) & INI.Lesen("UpdateLocal", "SyncZipFile", globalVars.iniTelteDex)

                            ' An old temporary zip that cannot be deleted ends the sync before
                            ' SyncID is written, so the same sync is attempted on the next start.
                            If IO.File.Exists(TempFileName) = True Then
                                Try
                                    FileSystem.Kill(TempFileName)
                                Catch ex As Exception
                                    Exit Sub
                                End Try
                            End If

                            downloadFileFromURL(RemoteFileZip, TempFileName)
                            ' The new SyncID is stored after the download call returns.
                            ' downloadFileFromURL reports its own errors and returns no result, so
                            ' this line runs either way.
                            INI.Schreiben("UpdateLocal", "SyncID", convertedString.ToString, globalVars.iniTelteDex)
                            ' The updater is started and the program closed only when UpdateTC.exe
                            ' exists next to the executable. Otherwise the zip is just left in the
                            ' startup folder.
                            If IO.File.Exists(Application.StartupPath + "\UpdateTC.exe") = True Then
                                System.Diagnostics.Process.Start(Application.StartupPath + "\UpdateTC.exe")
                                endMyApp()
                            End If
                        End If
                    End If
                End If


            End If
        End If

        If globalVars.newTelteDexInfo.Length > 5 And TelteDex2017.ButtonItem249.Enabled = False Then
            TelteDex2017.ButtonItem249.Text = UCase(Mid(globalVars.newTelteDexInfo(3), 2))
            TelteDex2017.ButtonItem249.Tooltip = UCase(Mid(globalVars.newTelteDexInfo(4), 2))
            globalVars.urlNEWS = globalVars.newTelteDexInfo(5)
            ' A news address shorter than four characters is replaced by a fixed webinar page.
            If globalVars.urlNEWS.Length < 4 Then
                globalVars.urlNEWS = "https://de.cadvendor.example/lernwebinare"
            End If
            TelteDex2017.ButtonItem249.Enabled = True
            TelteDex2017.ButtonItem249.Visible = True
        End If

    End Sub


    ''' <summary>
    ''' Returns "OK" when dateEXEIN is not older than the server date, "NIX OK" when it is, "Error1"
    ''' when the server cannot be reached and "Error2" when the server text has fewer than three
    ''' dash-separated parts.
    ''' </summary>
    Public Function readVersionFromURLMDrei(dateEXEIN As Date) As String
        Dim convertedString As String
        Dim URLAdress = "https://partner-shop.example/url/tcx/versionsdate.txt"
        Dim client As New System.Net.WebClient
        Dim dateArr As String()

        ' The TestDates flag or one particular serial number switches to an alternative date file.
        If INI.Lesen("PelraTo", "TestDates", globalVars.iniTelteDex) = "1" Or globalVars.serialNumberHTTP = "SERIAL-PLACEHOLDER-2" Then
            URLAdress = "https://partner-shop.example/url/tcx/versionsdate1.txt"
        End If

        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

        Try
            Dim sr As New IO.StreamReader(client.OpenRead(URLAdress))
            Dim convertedString0 As String = sr.ReadToEnd
            ' The server text is expected as numbers joined by dashes: year, month, day and
            ' optionally hour, minute and second.
            dateArr = Split(convertedString0, "-")
            sr.Dispose()
        Catch ex As Exception
            TelteDex2017.showMsgTelteDex("Es konnte keine Verbindung zum Datenserver hergestellt werden." & vbCrLf & "Die angezeigten Preise sind möglicherweise nicht aktuell.", "updatedate.txt", True)
            Return "Error1"
        End Try

        If dateArr.Length < 3 Then
            Return "Error2"
        End If

        ' The string parts are converted implicitly to Integer for the DateTime constructor. A
        ' part that is not numeric throws here, and nothing in this function catches it.
        Dim dateUpdate As New DateTime(dateArr(0), dateArr(1), dateArr(2))
        ' Six or more parts give a full timestamp. Three to five parts give midnight of that day.
        If dateArr.Length > 5 Then
            dateUpdate = New DateTime(dateArr(0), dateArr(1), dateArr(2), dateArr(3), dateArr(4), dateArr(5))

        End If
        ' The passed date is recorded under Datum_Exe in EXEInfo.ini in the startup folder,
        ' whatever the result of the comparison below.
        INI.Schreiben("Info", "Datum_Exe", dateEXEIN.ToString, Application.StartupPath + "\EXEInfo.ini")
        ' Only a strictly earlier date counts as outdated. An equal date returns "OK".
        If dateEXEIN < dateUpdate Then
            Return "NIX OK"
        End If

        Return "OK"

    End Function


    ''' <summary>
    ''' Works like readVersionFromURLMDrei against a separate file-date source, stores the date
    ''' under Datum_Files, and on an outdated result also returns the server date parts.
    ''' </summary>
    Public Function readVersionFilesFromURLMDrei(dateEXEIN As Date) As String
        Dim convertedString As String
        Dim URLAdress = "https://partner-shop.example/url/tcx/filedate.txt"
        Dim client As New System.Net.WebClient
        Dim dateArr As String()

        If INI.Lesen("PelraTo", "TestDates", globalVars.iniTelteDex) = "1" Or globalVars.serialNumberHTTP = "SERIAL-PLACEHOLDER-2" Then
            URLAdress = "https://partner-shop.example/url/tcx/filedate1.txt"
        End If

        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

        Try
            Dim sr As New IO.StreamReader(client.OpenRead(URLAdress))
            Dim convertedString0 As String = sr.ReadToEnd
            dateArr = Split(convertedString0, "-")
            sr.Dispose()
        Catch ex As Exception
            TelteDex2017.showMsgTelteDex("Es konnte keine Verbindung zum Datenserver hergestellt werden." & vbCrLf & "Die angezeigten Preise sind möglicherweise nicht aktuell.", "updatedate.txt", True)
            Return "Error1"
        End Try

        If dateArr.Length < 3 Then
            Return "Error2"
        End If

        Dim dateUpdate As New DateTime(dateArr(0), dateArr(1), dateArr(2))
        If dateArr.Length > 5 Then
            dateUpdate = New DateTime(dateArr(0), dateArr(1), dateArr(2), dateArr(3), dateArr(4), dateArr(5))

        End If
        INI.Schreiben("Info", "Datum_Files", dateEXEIN.ToString, Application.StartupPath + "\EXEInfo.ini")
        If dateEXEIN < dateUpdate Then
            ' The server date parts are appended comma-separated after "NIX OK", giving three or
            ' six values that the caller can use to rebuild the date.
            Dim conStr As String = "NIX OK," & dateArr(0) & "," & dateArr(1) & "," & dateArr(2)
            If dateArr.Length > 5 Then
                conStr = "NIX OK," & dateArr(0) & "," & dateArr(1) & "," & dateArr(2) & "," & dateArr(3) & "," & dateArr(4) & "," & dateArr(5)
            End If

            Return conStr
        End If

        Return "OK"

    End Function


    ''' <summary>
    ''' Shows a message addressed to this serial number at most once. The first line of the server
    ''' file serves both as the text and as the key that marks it as already seen.
    ''' </summary>
    Public Sub readMessageFromURL()
        Dim convertedString As String
        Dim URLAdress = "https://download.cadvendor.example/media/Messages"
        Dim client As New System.Net.WebClient
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

        URLAdress = "https://download.cadvendor.example/media/Messages/" & globalVars.serialNumberHTTP & ".txt"

        Try
            ' Code page 1252 is used so that accented characters in the server file come through
            ' as written.
            Dim sr As New IO.StreamReader(client.OpenRead(URLAdress), System.Text.Encoding.GetEncoding(1252))
            convertedString = sr.ReadToEnd
            sr.Dispose()
        Catch ex As Exception
            ' Any download failure, including a missing file for this serial number, ends the
            ' method silently.
            Exit Sub
        End Try

        globalVars.newTelteDexInfo = Split(convertedString, Chr(13))
        ' A text without a carriage return yields a single element and shows nothing.
        If globalVars.newTelteDexInfo.Length < 2 Then
            Exit Sub
        End If

        ' The new first line is saved before the message is displayed, so a message that fails to
        ' show is not offered again.
        If INI.Lesen("Messages", "LastMSG", globalVars.iniTelteDex) <> globalVars.newTelteDexInfo(0) Then
            INI.Schreiben("Messages", "LastMSG", globalVars.newTelteDexInfo(0), globalVars.iniTelteDex)
            If globalVars.newTelteDexInfo.Length > 2 Then
                TelteDex2017.showMsgTelteDex(globalVars.newTelteDexInfo(0), "", True, Replace(Trim(globalVars.newTelteDexInfo(1)), vbLf, ""), Replace(Trim(globalVars.newTelteDexInfo(2)), vbLf, ""))
                Exit Sub
            Else
                If globalVars.newTelteDexInfo.Length > 1 Then
                    TelteDex2017.showMsgTelteDex(globalVars.newTelteDexInfo(0), "", True, Replace(Trim(globalVars.newTelteDexInfo(1)), vbLf, ""), Replace(Trim(globalVars.newTelteDexInfo(1)), vbLf, ""))
                    Exit Sub
                End If
            End If
            If globalVars.newTelteDexInfo.Length > 0 Then
                TelteDex2017.showMsgTelteDex(globalVars.newTelteDexInfo(0), "", True)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Does the same as readMessageFromURL for a message meant for every installation. It keeps its
    ''' own LastMSGToAll key, so a broadcast message and a per-serial message are tracked
    ''' independently.
    ''' </summary>
    Public Sub readMessageToAllFromURL()
        Dim convertedString As String
        Dim URLAdress = "https://download.cadvendor.example/media/Messages"
        Dim client As New System.Net.WebClient
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

        URLAdress = "https://download.cadvendor.example/media/Messages/all.txt"

        Try
            Dim sr As New IO.StreamReader(client.OpenRead(URLAdress), System.Text.Encoding.GetEncoding(1252))
            convertedString = sr.ReadToEnd
            sr.Dispose()
        Catch ex As Exception
            Exit Sub
        End Try

        globalVars.newTelteDexInfo = Split(convertedString, Chr(13))
        If globalVars.newTelteDexInfo.Length < 2 Then
            Exit Sub
        End If

        If INI.Lesen("Messages", "LastMSGToAll", globalVars.iniTelteDex) <> globalVars.newTelteDexInfo(0) Then
            INI.Schreiben("Messages", "LastMSGToAll", globalVars.newTelteDexInfo(0), globalVars.iniTelteDex)
            If globalVars.newTelteDexInfo.Length > 2 Then
                TelteDex2017.showMsgTelteDex(globalVars.newTelteDexInfo(0), "", True, Replace(Trim(globalVars.newTelteDexInfo(1)), vbLf, ""), Replace(Trim(globalVars.newTelteDexInfo(2)), vbLf, ""))
                Exit Sub
            Else
                If globalVars.newTelteDexInfo.Length > 1 Then
                    TelteDex2017.showMsgTelteDex(globalVars.newTelteDexInfo(0), "", True, Replace(Trim(globalVars.newTelteDexInfo(1)), vbLf, ""), Replace(Trim(globalVars.newTelteDexInfo(1)), vbLf, ""))
                    Exit Sub
                End If
            End If
            If globalVars.newTelteDexInfo.Length > 0 Then
                TelteDex2017.showMsgTelteDex(globalVars.newTelteDexInfo(0), "", True)
            End If
        End If

    End Sub


    Public Sub downloadFileFromURL(fileNameURL As String, fileNameLocal As String)
        ' DoEvents lets pending UI messages run before the blocking download starts.
        Application.DoEvents()
        Try
            Dim wcRemote As New System.Net.WebClient
            wcRemote.DownloadFile(fileNameURL, fileNameLocal)
        Catch ex As Exception
            ' Errors are only shown to the user and not passed back, so the caller cannot tell
            ' whether the local file was written.
            System.Windows.Forms.MessageBox.Show(ex.Message, "Download Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Streams a local file to an FTP address as a binary upload, using the given user name and
    ''' password.
    ''' </summary>
    Public Sub UploadFile(ByVal _FileName As String, ByVal _UploadPath As String, ByVal _FTPUser As String, ByVal _FTPPass As String)
        Dim _FileInfo As New System.IO.FileInfo(_FileName)

        ' Create FtpWebRequest object 
        Dim _FtpWebRequest As System.Net.FtpWebRequest = DirectCast(System.Net.FtpWebRequest.Create(New System.Uri(_UploadPath)), System.Net.FtpWebRequest)

        ' Provide the credentials 
        _FtpWebRequest.Credentials = New System.Net.NetworkCredential(_FTPUser, _FTPPass)

        ' By default KeepAlive is true, where the control connection is not closed 
        ' after a command is executed. 
        _FtpWebRequest.KeepAlive = False

        ' set timeout for 20 seconds 
        _FtpWebRequest.Timeout = 20000

        ' Specify the command to be executed. 
        _FtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile

        ' Specify the data transfer type. 
        _FtpWebRequest.UseBinary = True

        ' Notify the server about the size of the uploaded file 
        _FtpWebRequest.ContentLength = _FileInfo.Length

        ' The buffer size is set to 2kb 
        Dim buffLength As Integer = 2048
        ' VB array bounds are inclusive, so buffLength - 1 gives exactly 2048 bytes.
        Dim buff As Byte() = New Byte(buffLength - 1) {}
        Dim _ReadBytes As Integer = Nothing

        ' Opens a file stream (System.IO.FileStream) to read the file to be uploaded 
        Dim _FileStream As System.IO.FileStream = _FileInfo.OpenRead()

        Try
            ' Stream to which the file to be uploaded is written 
            Dim _Stream As System.IO.Stream = _FtpWebRequest.GetRequestStream()

            ' Read from the file stream 2kb at a time 
            _ReadBytes = _FileStream.Read(buff, 0, buffLength)

            ' Till Stream content ends 
            Do While _ReadBytes <> 0
                ' Write Content from the file stream to the  
                ' FTP Upload Stream 
                _Stream.Write(buff, 0, _ReadBytes)
                ' Read returns the number of bytes actually read, which can be fewer than 2048 on
                ' the last chunk, and returns 0 at the end of the file, which ends the loop.
                _ReadBytes = _FileStream.Read(buff, 0, buffLength)
            Loop

            ' Close the file stream and the Request Stream 
            _Stream.Close()
            _Stream.Dispose()
            _FileStream.Close()
            _FileStream.Dispose()
        Catch ex As Exception
            ' A new TopMost form is used as the owner so that the error box appears above other
            ' windows.
            System.Windows.Forms.MessageBox.Show(New System.Windows.Forms.Form() With
            {
                .TopMost = True
            }, ex.Message, "Upload Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Exchanges a stored refresh token for an access token at the Zoho accounts endpoint, using
    ''' the OAuth refresh_token grant, and keeps it in globalVars.BearerTokenZoho for the ticket
    ''' requests.
    ''' </summary>
    Public Sub getTokenBearerZoho()
        Dim client As New RestSharp.RestClient("https://accounts.zoho.eu/")
        Dim request As New RestSharp.RestRequest("oauth/v2/token", RestSharp.DataFormat.Json)
        request.AddParameter("refresh_token", "ZOHO_REFRESH_TOKEN")
        request.AddParameter("grant_type", "refresh_token")
        request.AddParameter("client_id", "ZOHO_CLIENT_ID")
        request.AddParameter("client_secret", "ZOHO_CLIENT_SECRET")
        request.AddParameter("scope", "Desk.tickets.READ")
        request.AddParameter("redirect_uri", "https://www.zylker.com/oauthgrant")
        request.Method = RestSharp.Method.POST
        Dim Response = client.Execute(request)
        Dim statusCode As System.Net.HttpStatusCode = Response.StatusCode
        Dim statusDescription As String = Response.StatusDescription
        Dim content As String = Response.Content
        Try
            ' Non-JSON content makes JObject.Parse throw, and a missing access_token yields
            ' Nothing, whose ToString throws. In both cases BearerTokenZoho keeps its previous
            ' value.
            globalVars.BearerTokenZoho = JObject.Parse(content)("access_token").ToString
        Catch ex As Exception
            ' The failure box, which includes the HTTP status code and description, is suppressed
            ' while isConnectedToWelriRex is True.
            If globalVars.isConnectedToWelriRex = False Then
                System.Windows.Forms.MessageBox.Show(New System.Windows.Forms.Form() With
                                         {
                                             .TopMost = True
                                         }, "Seriennummer: Zoho nicht verfügbar." & vbCrLf & "StatusBar ID:" & statusCode & " / " & statusDescription, msgNichtGefunden, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Loads every ticket into globalVars.zohoList by paging through the Zoho Desk ticket list in
    ''' pages of 100, sorted by ticket number.
    ''' </summary>
    Public Sub getDataZoho()
        Dim csvStr As String
        Dim path As String = Application.StartupPath + "\Tickets.csv"
        Dim ticketNumber As Integer
        Dim b As Boolean = True

        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        csvStr = ""

        ' The list is emptied first, so repeated calls do not accumulate duplicates.
        globalVars.zohoList.Clear()
        Dim zohoTickets As globalVars.zohoTicketList

        Dim cliEnt As New RestSharp.RestClient("https://desk.zoho.eu/")
        Dim indexStart As Integer = 0
        Dim fine As Boolean = False
        Do While Not fine
            ' The offset is the page index times 100. For example, the third request, with
            ' indexStart 2, asks for from=200&limit=100.
            Dim request As New RestSharp.RestRequest("api/v1/tickets?from=" & indexStart * 100 & "&limit=100&sortBy=ticketNumber", RestSharp.DataFormat.Json)
            request.AddHeader("orgId", "ZOHO_ORG_ID")
            request.AddHeader("Authorization", "Zoho-oauthtoken " & globalVars.BearerTokenZoho)

            request.Method = RestSharp.Method.GET
            Dim Response = cliEnt.Execute(request)
            Dim content As String = Response.Content

            ' An unsuccessful response, for example from an expired token, stops the method.
            ' Tickets from earlier pages stay in the list.
            If Not Response.IsSuccessful Then
                Exit Sub
            End If

            ' Paging ends only when the server returns an empty body.
            If content = "" Then
                fine = True
            Else
                Dim obj As JObject = JObject.Parse(content)
                For Each this In obj("data").ToList()
                    csvStr &= this("id").ToString() & ";" &
                        this("ticketNumber").ToString() & ";" &
                        this("email").ToString() & ";" &
                        this("phone").ToString() & ";" &
                        this("subject").ToString() & ";" &
                        this("status").ToString() & ";" &
                        this("statusType").ToString() & ";" &
                        this("createdTime").ToString()
                    ' Each ticket's fields are copied into zohoTickets, which is then added to the
                    ' shared list.
                    zohoTickets.id = this("id").ToString
                    zohoTickets.ticketNumber = this("ticketNumber").ToString
                    zohoTickets.email = this("email").ToString
                    zohoTickets.phone = this("phone").ToString
                    zohoTickets.subject = this("subject").ToString
                    zohoTickets.status = this("status").ToString
                    zohoTickets.statusType = this("statusType").ToString
                    zohoTickets.createdTime = this("createdTime").ToString
                    zohoTickets.webUrl = this("webUrl").ToString
                    zohoTickets.category = this("category").ToString
                    globalVars.zohoList.Add(zohoTickets)

                Next

                ' The page index advances only after a non-empty page has been processed.
                indexStart += 1
            End If

        Loop

    End Sub

    ''' <summary>
    ''' Pages through the same ticket list and returns the contactId of a ticket whose email matches
    ''' mailStr. It returns an empty string when no ticket matches.
    ''' </summary>
    Public Function getDataZohoByMail(mailStr As String) As String
        Dim csvStr As String
        Dim path As String = Application.StartupPath + "\Tickets.csv"
        Dim ticketNumber As Integer
        Dim b As Boolean = True
        Dim zohoID As String = ""

        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        csvStr = ""

        globalVars.zohoList.Clear()

        Dim cliEnt As New RestSharp.RestClient("https://desk.zoho.eu/")
        Dim indexStart As Integer = 0
        Dim fine As Boolean = False
        Do While Not fine
            Dim request As New RestSharp.RestRequest("api/v1/tickets?from=" & indexStart * 100 & "&limit=100&sortBy=ticketNumber", RestSharp.DataFormat.Json)
            request.AddHeader("orgId", "ZOHO_ORG_ID")
            request.AddHeader("Authorization", "Zoho-oauthtoken " & globalVars.BearerTokenZoho)

            request.Method = RestSharp.Method.GET
            Dim Response = cliEnt.Execute(request)
            Dim content As String = Response.Content

            ' A failed request returns whatever contactId has been found so far, which is an empty
            ' string if there was no earlier match.
            If Not Response.IsSuccessful Then
                Return zohoID
            End If

            If content = "" Then
                fine = True
            Else
                Dim obj As JObject = JObject.Parse(content)


                For Each this In obj("data").ToList()
                    ' Both sides are upper-cased, so the comparison ignores letter case.
                    If this("email").ToString().ToUpper() = mailStr.ToUpper Then
                        zohoID = this("contactId").ToString
                        ' Setting fine stops paging only after the current page has been fully
                        ' checked. A later match on the same page overwrites zohoID.
                        fine = True
                    End If

                Next

                indexStart += 1
            End If

        Loop

        Return zohoID

    End Function

End Module
