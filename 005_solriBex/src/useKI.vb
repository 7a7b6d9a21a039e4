Imports System.Drawing
Imports System.Drawing.Bitmap
Imports System.Drawing.Image
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.IO
Imports System.Text

''' <summary>
''' Sends room images and a text prompt to an image-generation endpoint over HTTP, writes the
''' returned image to disk and charges credits for each successful result.
''' </summary>
Module useKI

    ''' <summary>
    ''' German prompt template. Its $Type$ and $Style$ tokens are left as literal text here, and it
    ''' ends with a separate paragraph saying existing furniture must stay unchanged.
    ''' </summary>
    Private basicPromptDE As String = "Eine atemberaubend fotorealistische Innenraumdarstellung einer $Type$. Der Raum ist makellos im $Style$ Stil eingerichtet und mit sorgfältig ausgewählten Accessoires ausgestattet, die seine Ästhetik unterstreichen. Sanftes, einladendes Licht strahlt aus stilvollen Lampen, die strategisch im Raum platziert sind. Wenn Fenster vorhanden sind, strömt goldenes Sonnenlicht herein, beleuchtet Staubpartikel und schafft einen warmen Schein, während elegante Vorhänge oder raffinierte Fensterläden den Ausblick einrahmen. Die Gesamtatmosphäre ist geprägt von luxuriösem Komfort und raffiniertem Geschmack." & vbCrLf & vbCrLf & "Vorhandene Möbel dürfen nicht verändert werden!"
    ''' <summary>
    ''' English counterpart of the German template, with the same $Type$ and $Style$ tokens and the
    ''' same closing rule about furniture.
    ''' </summary>
    Private basicPromptENG As String = "A breathtakingly photorealistic interior render of a $Type$. The room is impeccably decorated in a $Style$ style, featuring carefully curated accessories that enhance its aesthetic. Soft, inviting lighting emanates from stylish lamps strategically placed throughout the space. If windows are present, golden sunlight streams through, illuminating dust motes and creating a warm glow, with elegant curtains or sophisticated shutters framing the view. The overall atmosphere is one of luxurious comfort and refined taste." & vbCrLf & vbCrLf & "Existing furniture must not be changed!"


    ''' <summary>
    ''' Sends one prompt and one image, waits for the reply and saves the first image it contains to
    ''' outputImagePath. All failures end in a message box, so callers get no return value or
    ''' exception.
    ''' </summary>
    Sub connectAPI1(prompt As String, inputImagePath As String, outputImagePath As String, nanoVersion As String)

        ' apiNB is only tested for being blank here and is not sent with the request;
        ' authentication goes through the license header added below.
        If String.IsNullOrWhiteSpace(apiNB) Then
            MsgBox("Set the GEMINI_API_KEY environment variable first.")
            Exit Sub
        End If


        If Not File.Exists(inputImagePath) Then
            MsgBox($"Could not find {inputImagePath}")
            Exit Sub
        End If


        ' Any earlier result is removed before the request is sent, so a failed or imageless call
        ' leaves no file at outputImagePath rather than an old one.
        If System.IO.File.Exists(outputImagePath) Then
            Kill(outputImagePath)
        End If

        ' Everything from reading the file to updating credits sits in this Try, so an HTTP error,
        ' bad JSON or invalid base64 all end in the "Failed" message box and no credits are
        ' charged.
        Try
            ' Encode the input image
            Dim b64 As String = Convert.ToBase64String(File.ReadAllBytes(inputImagePath))

            ' Build the JSON request body
            Dim body As New JObject(New JProperty("contents", New JArray(
            New JObject(New JProperty("parts", New JArray(
                New JObject(New JProperty("text", prompt)),
                New JObject(New JProperty("inline_data",
                    New JObject(
                        New JProperty("mime_type", "image/jpeg"),
                        New JProperty("data", b64))))))))))

            ' The two endpoints differ only in model name. nanoVersion "3" picks the second one,
            ' and any other value, including Nothing, picks the first.
            Dim trashShort As String = "https://render-proxy.example/v1beta/models/gemini-2.5-flash-image:generateContent"
            Dim trashHigh As String = "https://render-proxy.example/v1beta/models/gemini-3-pro-image-preview:generateContent"
            Dim url As String
            If nanoVersion = "3" Then
                url = trashHigh
            Else
                url = trashShort
            End If

            Using client As New HttpClient()
                ' The license key goes in a custom header on this client instance, so each call
                ' builds its own client and header.
                client.DefaultRequestHeaders.Add("x-license-key", globalVars.serialNumberHTTP)

                Dim content As New StringContent(body.ToString(Newtonsoft.Json.Formatting.None), Encoding.UTF8, "application/json")

                ' The calls to .Result block the calling thread until the request and the body
                ' read finish.
                Dim response As HttpResponseMessage = client.PostAsync(url, content).Result

                ' The body is read before the status check so that the error text can include what
                ' the server sent back.
                Dim json As String = response.Content.ReadAsStringAsync().Result
                If Not response.IsSuccessStatusCode Then
                    Throw New Exception($"API error {CInt(response.StatusCode)}: {json}")
                End If

                ' Parse and extract the inline data
                Dim resp As JObject = JObject.Parse(json)
                Dim imageData As String = Nothing
                Dim candidates = resp("candidates")
                If candidates IsNot Nothing AndAlso candidates.HasValues Then
                    ' Only the first candidate is read. Its parts are scanned in order and the
                    ' first part whose inlineData has a data field wins; text-only parts are
                    ' skipped.
                    Dim parts = candidates(0)("content")?("parts")
                    If parts IsNot Nothing Then
                        For Each part In parts
                            ' The reply uses the camelCase key inlineData, while the request was
                            ' built with inline_data.
                            Dim inlineData = part("inlineData")
                            If inlineData IsNot Nothing AndAlso inlineData("data") IsNot Nothing Then
                                imageData = inlineData("data").ToString()
                                Exit For
                            End If
                        Next
                    End If
                End If

                ' A reply with status 200 but no image is shown in full and returns before any
                ' credit is taken.
                If String.IsNullOrEmpty(imageData) Then
                    MsgBox("No image bytes found. Full response:" & vbCrLf & json)
                    Exit Sub
                End If

                ' Decode and save to the output path
                Dim bytes As Byte() = Convert.FromBase64String(imageData)
                File.WriteAllBytes(outputImagePath, bytes)
                MsgBox($"Saved result to {outputImagePath}")
                ' Each saved result costs one credit and the "3" endpoint costs one more. For
                ' example, 10 credits become 9 with the default model and 8 with nanoVersion "3".
                globalVars.currentAICredits = globalVars.currentAICredits - 1
                If url = trashHigh Then
                    globalVars.currentAICredits = globalVars.currentAICredits - 1
                End If
                ' The menu button shows the new balance against a fixed 100, e.g. "KI Rendering
                ' (8/100)".
                TelteDex2017.ButtonItem330.Text = "KI Rendering (" & globalVars.currentAICredits & "/100)"
                ' The new balance is also stored under the name noAICredits through the
                ' serial-number field call, so the count persists outside this process.
                zohoPutTextInSNrField("noAICredits", globalVars.currentAICredits)

            End Using
        Catch ex As Exception
            MsgBox($"Failed: {ex.Message}")
        End Try

    End Sub

    ''' <summary>
    ''' Works like connectAPI1 but sends two images after the prompt. The order of the parts is
    ''' text, then the first image, then the second image.
    ''' </summary>
    Sub connectAPI2(prompt As String, inputImagePath As String, inputImage2Path As String, outputImagePath As String, nanoVersion As String)

        If String.IsNullOrWhiteSpace(apiNB) Then
            MsgBox("Set the GEMINI_API_KEY environment variable first.")
            Exit Sub
        End If


        ' Only the first input path is checked here. A missing second file fails when it is read
        ' inside the Try and shows up as the "Failed" message.
        If Not File.Exists(inputImagePath) Then
            MsgBox($"Could not find {inputImagePath}")
            Exit Sub
        End If


        If System.IO.File.Exists(outputImagePath) Then
            Kill(outputImagePath)
        End If

        Try
            ' Encode the input image
            Dim b64 As String = Convert.ToBase64String(File.ReadAllBytes(inputImagePath))
            ' Both images are labelled image/jpeg in the request, whatever their actual file
            ' format.
            Dim b642 As String = Convert.ToBase64String(File.ReadAllBytes(inputImage2Path))

            ' Build the JSON request body
            Dim body As New JObject(New JProperty("contents", New JArray(
            New JObject(New JProperty("parts", New JArray(
                New JObject(New JProperty("text", prompt)),
                New JObject(New JProperty("inline_data",
                    New JObject(
                        New JProperty("mime_type", "image/jpeg"),
                        New JProperty("data", b64)))),
                New JObject(New JProperty("inline_data",
                    New JObject(
                        New JProperty("mime_type", "image/jpeg"),
                        New JProperty("data", b642))))))))))

            Dim trashShort As String = "https://render-proxy.example/v1beta/models/gemini-2.5-flash-image:generateContent"
            Dim trashHigh As String = "https://render-proxy.example/v1beta/models/gemini-3-pro-image-preview:generateContent"
            Dim url As String
            ' Same endpoint choice as connectAPI1: "3" selects the second model and anything else
            ' selects the first.
            If nanoVersion = "3" Then
                url = trashHigh
            Else
                url = trashShort
            End If

            Using client As New HttpClient()
                client.DefaultRequestHeaders.Add("x-license-key", globalVars.serialNumberHTTP)

                Dim content As New StringContent(body.ToString(Newtonsoft.Json.Formatting.None), Encoding.UTF8, "application/json")

                Dim response As HttpResponseMessage = client.PostAsync(url, content).Result

                Dim json As String = response.Content.ReadAsStringAsync().Result
                If Not response.IsSuccessStatusCode Then
                    Throw New Exception($"API error {CInt(response.StatusCode)}: {json}")
                End If

                ' Parse and extract the inline data
                Dim resp As JObject = JObject.Parse(json)
                Dim imageData As String = Nothing
                Dim candidates = resp("candidates")
                ' The reply is parsed the same way as in connectAPI1. An absent or empty
                ' candidates array, or missing content or parts, leaves imageData as Nothing.
                If candidates IsNot Nothing AndAlso candidates.HasValues Then
                    Dim parts = candidates(0)("content")?("parts")
                    If parts IsNot Nothing Then
                        For Each part In parts
                            Dim inlineData = part("inlineData")
                            If inlineData IsNot Nothing AndAlso inlineData("data") IsNot Nothing Then
                                imageData = inlineData("data").ToString()
                                Exit For
                            End If
                        Next
                    End If
                End If

                If String.IsNullOrEmpty(imageData) Then
                    MsgBox("No image bytes found. Full response:" & vbCrLf & json)
                    Exit Sub
                End If

                ' Decode and save to the output path
                Dim bytes As Byte() = Convert.FromBase64String(imageData)
                File.WriteAllBytes(outputImagePath, bytes)
                MsgBox($"Saved result to {outputImagePath}")
                ' Credits are charged as in connectAPI1: one for the default model and two for the
                ' "3" model, and only after the file has been written.
                globalVars.currentAICredits = globalVars.currentAICredits - 1
                If url = trashHigh Then
                    globalVars.currentAICredits = globalVars.currentAICredits - 1
                End If

                TelteDex2017.ButtonItem330.Text = "KI Rendering (" & globalVars.currentAICredits & "/100)"
                ' The updated balance is stored under the name noAICredits, as in connectAPI1.
                zohoPutTextInSNrField("noAICredits", globalVars.currentAICredits)

            End Using
        Catch ex As Exception
            MsgBox($"Failed: {ex.Message}")
        End Try

    End Sub

End Module
