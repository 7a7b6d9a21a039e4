' Creates a support ticket through the Zoho Desk REST API and, if given an existing file, attaches
' it to that ticket. CreateTicketWithAttachmentAsync builds one HttpClient with the orgId and
' OAuth headers and posts the ticket as JSON. It reads the new ticket's id from the reply and
' passes the same client to UploadAttachmentAsync, which posts the file as multipart form data.
' The token comes from the shared globalVars.BearerTokenZoho. Any non-success status throws an
' exception carrying the status code, reason phrase and response body.
Imports System.Net
Imports System.IO

Imports System.Net.Http
Imports System.Text

Imports System.Net.Http.Headers
Imports Newtonsoft.Json.Linq

Partial Friend Module protectAPP



    Public Async Function CreateTicketWithAttachmentAsync(subject As String, description As String, departmentId As String, contactId As String, filePath As String) As Task(Of String)

        ' Sets TLS 1.2 for the whole process before any request is made.
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        Dim BaseAddress As String = "https://desk.zoho.eu"
        Dim orgId As String = "YOUR_ORG_ID"
        Dim authToken As String = globalVars.BearerTokenZoho ' The OAuth token (Zoho-oauthtoken ...)

        ' With no token set yet, getTokenBearerZoho is called and the global is read again,
        ' because authToken was copied from it while it was still Nothing.
        If globalVars.BearerTokenZoho Is Nothing Then
            getTokenBearerZoho()
            authToken = globalVars.BearerTokenZoho

        End If

        ' The upload uses this client, so it must finish before the Using block disposes it.
        Using client As New HttpClient()

            client.BaseAddress = New Uri(BaseAddress)
            client.DefaultRequestHeaders.Add("orgId", orgId)
            client.DefaultRequestHeaders.Add("Authorization", "Zoho-oauthtoken " & authToken)

            Dim ticketPayload As New JObject(New JProperty("departmentId", departmentId), New JProperty("contactId", contactId), New JProperty("subject", subject), New JProperty("description", description), New JProperty("channel", "Web"), New JProperty("status", "Open"))


            Dim content As New StringContent(ticketPayload.ToString(), Encoding.GetEncoding("UTF-8"), "application/json")
            Dim response As HttpResponseMessage = Await client.PostAsync("/api/v1/tickets", content).ConfigureAwait(False)

            Dim responseContent As String = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)


            If Not response.IsSuccessStatusCode Then

                Throw New Exception("Fehler beim Erstellen des Tickets: " & CInt(response.StatusCode).ToString() & " " & response.ReasonPhrase & Environment.NewLine & responseContent)

            End If

            Dim responseJson As JObject = JObject.Parse(responseContent)
            ' The ticket id becomes part of the attachment URL. If the reply has no "id", this
            ' line throws a NullReferenceException.
            Dim ticketId As String = responseJson("id").ToString()

            ' An empty path or a missing file skips the upload without error, and the ticket id is
            ' still returned.
            If Not String.IsNullOrEmpty(filePath) AndAlso File.Exists(filePath) Then

                Dim attachResponse As HttpResponseMessage = Await UploadAttachmentAsync(client, ticketId, filePath).ConfigureAwait(False)

                Dim attachContent As String = Await attachResponse.Content.ReadAsStringAsync().ConfigureAwait(False)


                If Not attachResponse.IsSuccessStatusCode Then

                    ' The message names the ticket id because the ticket already exists even
                    ' though the attachment failed.
                    Throw New Exception("Ticket erstellt (ID=" & ticketId & "), aber Fehler beim Anhängen der Datei: " & CInt(attachResponse.StatusCode).ToString() & " " & attachResponse.ReasonPhrase & Environment.NewLine & attachContent)

                End If

            End If

            Return ticketId
        End Using
    End Function

    Private Async Function UploadAttachmentAsync(client As HttpClient, ticketId As String, filePath As String) As Task(Of HttpResponseMessage)

        Dim fileName As String = Path.GetFileName(filePath)
        ' The whole file is read into memory before sending.
        Dim fileBytes As Byte() = File.ReadAllBytes(filePath)

        Dim formData As New MultipartFormDataContent()
        Dim fileContent As New ByteArrayContent(fileBytes)
        fileContent.Headers.ContentDisposition = New ContentDispositionHeaderValue("form-data") With {
            .Name = """file""",
            .FileName = """" & fileName & """"
        }

        formData.Add(fileContent, "file", fileName)

        Dim requestUri As String = "/api/v1/tickets/" & ticketId & "/attachments"

        Dim response As HttpResponseMessage = Await client.PostAsync(requestUri, formData)


        Return response
    End Function
End Module
