' Talks to a licensing web service over REST. It signs in, reads and changes a points balance for
' the serial number in serialNumberHTTP, and stores a fixed set of optional license fields. It
' also holds helpers for a separate order service, connectivity checks, CRM field updates,
' executable timestamps and self-update. getTokenBearer has to run first, because the points and
' data calls send BearerToken and the public ones return early while it is Nothing. getPOINTS and
' getData both create a default license record when the GET for the serial number fails. getData
' and saveData move the shared val* fields between the module and the server's optionalData.
' endMyApp records the session end, clears LicProtector items and stops the process, and the
' update routines call it after launching an updater.
Imports TelteDexcl.newMtrlInfo
Imports System.Net
Imports System.IO
Imports System.Security.Cryptography
Imports TelteDexcl.TelteDexfunction
Imports TelteDexcl.globalClass
Imports TelteDexcl.newSortClass
Imports TelteDexcl.ConfigFileReadWrite
Imports TelteDexcl.newCrtHoleFuncClass
Imports LicProtector
Imports RestSharp
Imports System.Net.Http
Imports System.Runtime.InteropServices
Imports System.Web.Script
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Module protectAPP
    Private lic As LicProtector.LicProtectorEXE510

    ''' <summary>
    ''' Signs in with fixed form parameters and stores Object.BearerToken from the reply in the
    ''' shared BearerToken. Any failure to parse the reply lands in the Catch, including empty
    ''' content when the server cannot be reached or a reply without those keys. The Catch marks
    ''' BrararioWEB as unreachable, shows the status code and description, and leaves BearerToken
    ''' unchanged.
    ''' </summary>
    Public Sub getTokenBearer()
        '###############################################################
        '### BrararioWEB
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim clientBearer = New RestClient(urlHTTPRequest)
        clientBearer.Authenticator = New Authenticators.HttpBasicAuthenticator("username", "password")
        Dim requestBearer As New RestRequest("api/u/realms/default/sign-ins")
        requestBearer.AddParameter("Email", "developer@vendor.example")
        requestBearer.AddParameter("Password", "<PASSWORD>")
        requestBearer.AddParameter("RememberMe", 1)
        requestBearer.Method = Method.POST
        Dim responseBearer As IRestResponse = clientBearer.Execute(requestBearer)
        Dim statusCodeP = responseBearer.StatusCode
        Dim statusDescriptionP = responseBearer.StatusDescription
        Dim contentBearer = responseBearer.Content
        Try
            BearerToken = JObject.Parse(contentBearer).Item("Object")("BearerToken").ToString
        Catch ex As Exception
            isConnectedToBrararioWEB = False
            ' A new TopMost form used as owner keeps the message box in front of other windows.
            MessageBox.Show(New Form With {.TopMost = True}, "Seriennummer: Server nicht verfügbar." & vbNewLine & "StatusBar ID:" & statusCodeP & " / " & statusDescriptionP, cabConstants.msgNichtGefunden, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Returns the points balance and shows it on ButtonItem23. It returns 11 when no token exists
    ''' and 0 when startPelraTo is set, in which case the button shows a version-history label
    ''' instead. An existing license returns the server's Amount. A license that had to be created
    ''' returns the Amount negated, so a new record with Amount 50 returns -50.
    ''' </summary>
    Public Function getPOINTS() As Long
        Dim result As Long
        If BearerToken Is Nothing Then
            result = 11
        Else
            If startPelraTo Then
                '## kein Punkte in M3
                TelteDex2017.ButtonItem23.Text = "Versionshistorie"
                result = 0

                Exit Function
            End If
            Dim licenseSN = serialNumberHTTP
            Dim Response As IRestResponse
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Dim client = New RestClient(globalVars.urlHTTPRequest)
            Dim request As New RestRequest("api/u/license/" & licenseSN)
            request.AddHeader("Authorization", "Bearer " & BearerToken)
            request.Method = Method.GET
            Response = client.Execute(request)
            Dim content = Response.Content
            Dim amount As JToken
            ' On success getData runs before the balance is shown, so the shared val* fields are
            ' current. currentPoints takes Val of the Amount token, so a missing or non-numeric
            ' Amount gives 0.
            If Response.IsSuccessful Then
                amount = JObject.Parse(content).Item("Object")("Amount")
                getData()                           '## aktuelle Daten holen für Zoho CRM BrararioPOINTS anzeige
                currentPoints = Val(amount)
                If useZoho Then zohoPutTextInSNrField("BrararioPOINTS", currentPoints.ToString)
                TelteDex2017.ButtonItem23.Text = currentPoints & vbNewLine & "BrararioPOINTS"
                isWebPoints = True
                Return amount
            Else
                '## POINTS für lic anlegen
                request = New RestRequest("api/u/license/default/" & licenseSN)
                request.AddHeader("Authorization", "Bearer " & BearerToken)
                request.Method = Method.Post
                Response = client.Execute(request)
                content = Response.Content
                ' After a failed GET the same serial number is created by a POST to
                ' license/default and its Amount is read. saveData then writes the val* fields as
                ' they currently stand, because getData is not run on this path.
                amount = JObject.Parse(content).Item("Object")("Amount")
                saveData()              '## sichern
                '##########################################
                If useZoho Then zohoPutTextInSNrField("BrararioPOINTS", amount.ToString)
                TelteDex2017.ButtonItem23.Text = amount.ToString & vbNewLine & "BrararioPOINTS"
                amount = Val(amount) * -1
                Return amount
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Posts {"Amount": addAmount} to the license's add endpoint. addAmount is placed into the JSON
    ''' text as given, so it must already be a valid JSON number. The result is True only when the
    ''' reply's Amount is above 0; currentPoints is then set from addAmount and the button is
    ''' updated. A reply Amount of 0 or below, or a missing token, gives False.
    ''' </summary>
    Public Function addPOINTS(addAmount As String) As Boolean
        Dim result As Boolean
        Dim valLicAmount As String
        If BearerToken Is Nothing Then
            result = False
        Else
            valLicAmount = addAmount
            Dim licenseSN = serialNumberHTTP
            Dim Response As IRestResponse
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Dim client = New RestClient(globalVars.urlHTTPRequest)
            Dim request As New RestRequest("api/u/license/" & licenseSN & "/add")
            request.AddHeader("Authorization", "Bearer " & BearerToken)
            request.AddJsonBody("{ ""Amount"": " & valLicAmount & "}")
            request.Method = Method.Post
            Response = client.Execute(request)
            Dim content = Response.Content
            ' JObject.Parse throws on empty or non-JSON content, and nothing here catches it, so a
            ' failed request reaches the caller as an exception.
            Dim amount = JObject.Parse(content).Item("Object")("Amount")
            If Val(amount) > 0 Then
                currentPoints = Val(addAmount)
                TelteDex2017.ButtonItem23.Text = currentPoints.ToString & vbNewLine & "BrararioPOINTS"
                Return True

            Else
                '## kein Punkte für SNr vorhanden
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Same shape as addPOINTS against the sub endpoint, but currentPoints and the button take the
    ''' balance the server returns rather than the requested amount. A returned balance of exactly 0
    ''' therefore yields False, the same as a missing record.
    ''' </summary>
    Public Function deletePOINTS(subAmount As String) As Boolean
        Dim result As Boolean
        Dim valLicAmount As String
        If BearerToken Is Nothing Then
            result = False
        Else
            valLicAmount = subAmount
            Dim licenseSN = serialNumberHTTP
            Dim Response As IRestResponse
            Dim client = New RestClient(globalVars.urlHTTPRequest)
            Dim request As New RestRequest("api/u/license/" & licenseSN & "/sub")
            request.AddHeader("Authorization", "Bearer " & BearerToken)
            request.AddBody("{ ""Amount"": " & valLicAmount & "}")
            request.Method = Method.Post
            Response = client.Execute(request)
            Dim content = Response.Content
            Dim amount = JObject.Parse(content).Item("Object")("Amount")
            If Val(amount) > 0 Then
                currentPoints = Val(amount)
                TelteDex2017.ButtonItem23.Text = currentPoints.ToString & vbNewLine & "BrararioPOINTS"
                Return True
            Else
                '## kein Punkte für SNr vorhanden
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Writes the twelve val* fields to the license's optional endpoint as one serialized
    ''' dictionary. Nothing is sent unless both isConnectedToInternet and isConnectedToBrararioWEB
    ''' are True.
    ''' </summary>
    Private Function saveData() As Boolean
        Dim result As Boolean
        Dim licenseSN = serialNumberHTTP
        If isConnectedToInternet = False Or isConnectedToBrararioWEB = False Then Return result

        ' getData reads these keys by position, checking result.Count before each one, so the
        ' number and order of entries here decide which fields a later read fills.
        Dim strOptionalData As String = Newtonsoft.Json.JsonConvert.SerializeObject(New Dictionary(Of String, String) From {
            {"Datum_1", valDate1},
            {"Datum_2", valDate2},
            {"SV", valSV},
            {"SVPro", valSVPro},
            {"Blacklist", valBlacklist},
            {"Module", valModule},
            {"Partner", valPartner},
            {"SVVersion", valSVVersion},
            {"Company", valCompany},
            {"User", valUser},
            {"CopyProtection", valCopyProtectionStr},
            {"ScopeID", valScopeID}})
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim client As New RestClient(urlHTTPRequest)
        Dim request As New RestRequest("/api/u/licenses/" & licenseSN & "/optional")
        request.AddHeader("Authorization", "Bearer " & BearerToken)
        ' The dictionary JSON is sent as a string value, with each double quote turned into
        ' backslash-quote. So {"SV":"x"} is sent as { "optionalData": "{\"SV\":\"x\"}"}, which
        ' getData later deserializes back into a dictionary.
        request.AddJsonBody("{ ""optionalData"": """ & strOptionalData.Replace(ChrW(34), ChrW(92) + ChrW(34)) & """}")
        request.Method = Method.Post
        Dim responce As IRestResponse = client.Execute(request)
        Dim content As String = responce.Content
        Dim amount = JObject.Parse(content).Item("Object")("Amount")

    End Function


    ''' <summary>
    ''' Loads optionalData for the serial number into the shared val* fields. If the GET fails, the
    ''' license is created by a POST to license/default, newSerialnumber is set and valSVVersion is
    ''' preset. saveData then writes the current fields and getData calls itself to read back what
    ''' was stored.
    ''' </summary>
    Private Sub getData()
        Dim licenseSN = serialNumberHTTP
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim client = New RestClient(globalVars.urlHTTPRequest)
        Dim request As New RestRequest("api/u/license/" & licenseSN)
        request.AddHeader("Authorization", "Bearer " & BearerToken)
        request.Method = Method.GET
        Dim Response As IRestResponse = client.Execute(request)
        Dim content = Response.Content
        If Response.IsSuccessful = False Then
            request = New RestRequest("api/u/license/default/" & licenseSN)
            request.AddHeader("Authorization", "Bearer " & BearerToken)
            request.Method = Method.Post
            Response = client.Execute(request)
            content = Response.Content
            Dim newAmount = JObject.Parse(content).Item("Object")("Amount")
            '###### neue Lizenznummer
            newSerialnumber = True
            ' String concatenation of 2026 and "19" gives the six-character text "202619".
            valSVVersion = 2026 & "19"
            If Today.Month >= 10 And Today.Day <= 31 And Today.Year = 2022 Then valSVVersion = "209999"
            '#### Versuche die Snr lic zu füllen!!!
            saveData()             'erst lehr schreiben dannach kann ich Werte löschen ohne das in BrararioWEB zu machen!
            getData()
            Exit Sub
        End If
        ' This is the string saveData stored, or Nothing when the record has no optionalData key.
        Dim amount As Object = JObject.Parse(content).Item("Object")("optionalData")
        Dim result As Dictionary(Of String, String) = New Dictionary(Of String, String)

        '#### defaultwerte
        valDate1 = ""
        ' Every field is reset before reading, so values from an earlier call never survive.
        ' Fields the stored dictionary lacks keep these defaults, and valSVVersion starts at
        ' 202030.
        valDate2 = ""
        valSV = ""
        valSVPro = ""
        valBlacklist = ""
        valModule = ""
        valPartner = ""
        valSVVersion = 202030
        valCompany = ""
        valUser = ""
        valCopyProtectionStr = ""
        valScopeID = ""


        If amount IsNot Nothing Then
            result = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(amount)
            ' Each field is read only when the dictionary has more entries than its position in
            ' saveData's order. A stored dictionary of 5 entries fills Datum_1 through Blacklist
            ' and leaves the rest at their defaults. A key that is missing while the count is high
            ' enough throws KeyNotFoundException.
            If result.Count > 0 Then valDate1 = result("Datum_1")
            If result.Count > 1 Then valDate2 = result("Datum_2")
            If result.Count > 2 Then valSV = result("SV")
            If result.Count > 3 Then valSVPro = result("SVPro")
            If result.Count > 4 Then valBlacklist = result("Blacklist")
            If result.Count > 5 Then valModule = result("Module")
            If result.Count > 6 Then valPartner = result("Partner")
            If result.Count > 7 Then valSVVersion = Val(result("SVVersion"))
            If result.Count > 8 Then valCompany = result("Company")
            If result.Count > 9 Then valUser = result("User")
            If result.Count > 10 Then valCopyProtectionStr = result("CopyProtection")
            If result.Count > 11 Then valScopeID = result("ScopeID")
            '#### Versuche die Snr lic zu füllen!!!
            If result.Count <= 7 Then
                ' A dictionary of 7 or fewer entries lacks SVVersion and the keys after it. So
                ' valSVVersion is preset and the full twelve-key set is written back, giving the
                ' next read a complete dictionary.
                valSVVersion = 2026 & "19"    '#### normalerweise eine Werte aufwärts wegen DateNow im letzen Jahr.
                saveData()             'erst lehr schreiben dannach kann ich Werte löschen ohne das in BrararioWEB zu machen!
            End If
        Else
            ' With no optionalData at all, the defaults set above are written so the next read
            ' finds every key.
            saveData()             'erst lehr schreiben dannach kann ich Werte löschen ohne das in BrararioWEB zu machen!
        End If
    End Sub

    ''' <summary>
    ''' Signs in to the order service's auth endpoint and stores the returned token in
    ''' BearerTokenHeyKitchen. On any parse failure the token is left unchanged, and an error box
    ''' appears only when isConnectedToBrararioWEB is False.
    ''' </summary>
    Public Sub getTokenBearerHeyKitchen()
        '###############################################################
        '### HeyKitchen
        ' URL of the API you want to call
        Dim apiUrl = "https://europe-west3-hey-kitchen-staging-01.cloudfunctions.net/"

        ' Create a new RestClient object
        Dim client As RestClient
        client = New RestClient(apiUrl)

        ' Create a new RestRequest object
        Dim request As RestRequest
        request = New RestRequest("external-api/auth")
        request.AddParameter("mail", "integration@vendor.example")
        request.AddParameter("password", "<HEYKITCHEN_PASSWORD>")
        request.Method = Method.Post

        Dim responseBearer As IRestResponse = client.Execute(request)
        Dim statusCodeP = responseBearer.StatusCode
        Dim statusDescriptionP = responseBearer.StatusDescription
        Dim contentBearer = responseBearer.Content
        Try
            BearerTokenHeyKitchen = JObject.Parse(contentBearer).Item("token").ToString
        Catch ex As Exception
            If isConnectedToBrararioWEB = False Then MessageBox.Show(New Form With {.TopMost = True}, "hey.kitchen nicht verfügbar." & vbNewLine & "StatusBar ID:" & statusCodeP & " / " & statusDescriptionP, cabConstants.msgNichtGefunden, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Posts jsonStr unchanged to the order endpoint with the token from getTokenBearerHeyKitchen.
    ''' BearerTokenHeyKitchen.ToString throws if that sign-in never set the token, and the reply
    ''' content is read but not examined.
    ''' </summary>
    Public Function createOrderHeyKitchen(jsonStr As String) As Boolean

        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim client As RestClient

        Dim apiUrl = " https://europe-west3-hey-kitchen-staging-01.cloudfunctions.net/external-api/"
        client = New RestClient(apiUrl)

        ' Create a new RestRequest object
        Dim request As RestRequest
        request = New RestRequest("order")
        request.AddHeader("Authorization", "Bearer " & BearerTokenHeyKitchen.ToString)
        request.AddJsonBody(jsonStr)
        request.Method = Method.POST
        Dim Response = client.Execute(request)
        Dim content = Response.Content
    End Function
    ''' <summary>
    ''' Reports a connection only when the OS sees a network and a DNS lookup of a well-known host
    ''' name succeeds. No HTTP request is made, and any DNS exception returns False.
    ''' </summary>
    Public Function checkInternet() As Boolean
        If My.Computer.Network.IsAvailable = True Then
            Try
                Dim sClickAdr As IPHostEntry = System.Net.Dns.GetHostEntry("www.google.com")
                Return True   '"connect"
            Catch
                Return False     'nix connect
            End Try
        Else
            Return False    'nix connect
        End If
    End Function

    ''' <summary>
    ''' When online and connected, getData first refreshes the shared fields, so the following write
    ''' changes only CopyProtection and Datum_2 (the session-end text and today's date). Errors in
    ''' that step are swallowed so shutdown continues. For "Net" license files, a LicProtector
    ''' instance is validated and cleared of its items and deactivated entries before Quit. End then
    ''' stops the process at once, so no code after a call to endMyApp runs.
    ''' </summary>
    Public Sub endMyApp()
        If isConnectedToInternet And isConnectedToBrararioWEB Then
            Try
                TelteDex2017.writeLogFile("Data aus lic-Datei lesen")
                getData()      '## die aktuellen Daten lesen
                valCopyProtectionStr = "Session ended : " & is64bit
                valDate2 = nowAsString()
                TelteDex2017.writeLogFile("Data in lic-Datei schreiben")
                saveData()       'erst lehr schreiben dannach kann ich Werte löschen ohne das in BrararioWEB zu machen!
            Catch ex As Exception

            End Try
        End If

        If licFileType = "Net" Then
            ' This local instance is separate from the module-level lic field.
            Dim lic As New LicProtector.LicProtectorEXE510
            lic.PrepareAdvanced(sLicPath, sReadKey)
            lic.TotalLicences(nameMainModule)
            lic.Validate(nameMainModule, "", True)
            iRes = lic.RemoveAllItems(nameMainModule)
            iRes = lic.RemoveDeactivated(nameMainModule)
            lic.TotalLicences(nameMainModule)
            iRes = lic.Quit()
        End If
        TelteDex2017.writeLogFile("endgültig beenden")
        End
    End Sub

    ''' <summary>
    ''' Builds a year/month/day text with the month and day zero-padded. For example, month 3 and
    ''' day 5 give "&lt;year&gt;/03/05", and month 11 and day 20 give "&lt;year&gt;/11/20".
    ''' </summary>
    Public Function nowAsString() As String
        Dim tmpRes As String = ""
        If Now.Month.ToString.Length = 1 Then
            tmpRes = Now.Year & "/0" & Now.Month
        Else
            tmpRes = Now.Year & "/" & Now.Month
        End If
        If Now.Day.ToString.Length = 1 Then
            tmpRes = tmpRes & "/0" & Now.Day
        Else
            tmpRes = tmpRes & "/" & Now.Day
        End If
        Return tmpRes
    End Function

    ''' <summary>
    ''' Sends a POST to the configured URL with the serial number, field name and value appended as
    ''' query parameters, and closes the response unread. Values are appended as given, so they must
    ''' already be valid inside a URL. Any failure only shows a bilingual message, and the caller
    ''' continues.
    ''' </summary>
    Public Sub zohoPutTextInSNrField(fieldName As String, fieldValue As String)
        Dim funcLink As String = urlAPIPutInfoSNR & "&serialNumber=" & serialNumberHTTP & "&" & fieldName & "=" & fieldValue
        Try
            Dim request As WebRequest = Net.WebRequest.Create(funcLink)
            request.Method = "POST"
            request.GetResponse().Close()
        Catch ex As Exception
            MsgBox("Fehler beim Zugriff auf Lizenz!" & vbNewLine & "Error while connecting to license!")
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern for adding a note: noteStr goes into textIn, with modulName set to NoteSNr and
    ''' the serial number in SNrName.
    ''' </summary>
    Public Sub zohoPutNoteToSNr(noteStr As String)
        Dim funcLink As String = urlAPIPutTextInCRM & "&modulName=NoteSNr&textIn=" & noteStr & "&SNrName=" & serialNumberHTTP
        Try
            Dim request As WebRequest = Net.WebRequest.Create(funcLink)
            request.Method = "POST"
            request.GetResponse().Close()
        Catch ex As Exception
            MsgBox("Fehler beim Zugriff auf Lizenz!" & vbNewLine & "Error while connecting to license!")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the link timestamp from a PE executable's header. Offset 60 of the DOS header holds
    ''' the offset of the PE header. Eight bytes past that, after the 4-byte signature and the
    ''' 2-byte machine and section-count fields, lies a 32-bit count of seconds since 1970 UTC,
    ''' which is returned in local time. Any read error, such as a missing file, returns
    ''' DateTime.MinValue.
    ''' </summary>
    Function GetLastCompileDate(ByVal exePath As String) As DateTime
        Try
            Using fs As New FileStream(exePath, FileMode.Open, FileAccess.Read)
                Using reader As New BinaryReader(fs)
                    fs.Seek(60, SeekOrigin.Begin) ' Position im DOS Header
                    Dim peHeaderOffset As Integer = reader.ReadInt32() ' Lese den Offset zum PE-Header
                    fs.Seek(peHeaderOffset + 8, SeekOrigin.Begin) ' Springe zum Compile-Zeitstempel
                    Dim timestamp As Integer = reader.ReadInt32() ' Lese den Zeitstempel
                    Dim compileDate As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) ' Startdatum
                    compileDate = compileDate.AddSeconds(timestamp).ToLocalTime() ' Konvertiere in lokale Zeit
                    Return compileDate
                End Using
            End Using
        Catch ex As Exception
            Console.WriteLine("Error reading file: " & ex.Message)
            Return DateTime.MinValue
        End Try
    End Function

    ''' <summary>
    ''' Downloads remoteFile to localFile; if an existing localFile cannot be deleted, the routine
    ''' returns without downloading. When is64bit is False, remoteFile is replaced by a fixed
    ''' archive location. Afterwards it starts UpdateM3.exe with "M3" when startPelraTo is set and
    ''' that file exists, otherwise UpdateTC.exe if it exists, and ends through endMyApp. With
    ''' neither updater present the application keeps running after the download.
    ''' </summary>
    Public Sub getNewExe(remoteFile As String, localFile As String)
        If is64bit = False Then remoteFile = "https://download.vendor.example/media/TelteDex20XX/TelteDex_21_32.zip"
        If File.Exists(localFile) Then
            Try
                Kill(localFile)
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        downloadFileFromURL(remoteFile, localFile)
        If startPelraTo And File.Exists(Application.StartupPath & "\UpdateM3.exe") Then
            Process.Start(Application.StartupPath & "\UpdateM3.exe", "M3")
            ' endMyApp finishes with End, so the process stops here, and the UpdateTC branch
            ' cannot also run.
            endMyApp()
            Exit Sub
        End If
        If File.Exists(Application.StartupPath & "\UpdateTC.exe") Then
            Process.Start(Application.StartupPath & "\UpdateTC.exe")
            endMyApp()
        End If
    End Sub

    ''' <summary>
    ''' Same as getNewExe, but it looks for the updaters in startupPath instead of
    ''' Application.StartupPath. It also shows a notice through showMsgTelteDex before
    ''' downloadFileFromURL, so the download starts only after that call returns.
    ''' </summary>
    Public Sub getNewFiles(remoteFile As String, localFile As String, startupPath As String)
        If is64bit = False Then remoteFile = "https://download.vendor.example/media/TelteDex20XX/TelteDex_21_32.zip"
        If File.Exists(localFile) Then
            Try
                Kill(localFile)
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        TelteDex2017.showMsgTelteDex("Dateien werden aktualisiert." & vbNewLine & "Das kann ein paar Minuten dauern." & vbNewLine & "Hinweis bitte mit OK bestätigen.", "Meisterplaner neue Dateien", True)
        downloadFileFromURL(remoteFile, localFile)
        If startPelraTo And File.Exists(startupPath & "\UpdateM3.exe") Then
            Process.Start(startupPath & "\UpdateM3.exe", "M3")
            endMyApp()
            Exit Sub
        End If
        If File.Exists(startupPath & "\UpdateTC.exe") Then
            Process.Start(startupPath & "\UpdateTC.exe")
            endMyApp()
        End If
    End Sub

End Module
