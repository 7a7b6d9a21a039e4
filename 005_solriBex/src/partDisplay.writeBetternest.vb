' Writes the nesting job file TC.nst in cncOutPath as INI sections (Info, Teil n, Rohteil n)
' through INI.Schreiben and INI.Lesen, and also handles several buttons of the partDisplay form.
' writeBetternestInfo resets RohteileAnzahl to 0, and writeBetternestRohteil counts its Rohteil
' sections up from that stored value. writeBetternestTeil takes its section number from the stored
' TeileAnzahl. The remaining handlers load CNC settings from a chosen INI file into the form,
' regenerate variable files for the current part with checkVarsOnly set, and send a zipped backup
' together with a support ticket request.
Imports System.IO
Imports System.Net

Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every key goes to section Info of cncOutPath\TC.nst, and all of them get fixed values except
    ''' Schnittspalt.
    ''' </summary>
    Private Sub writeBetternestInfo()
        INI.Schreiben("Info", "RohteileAnzahl", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Info", "NestTeilAnzahl", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Info", "TeilImTeil", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Info", "LoecherZuerst", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Info", "LetztePlatteFuellen", "1", cncOutPath & "\TC.nst")
        INI.Schreiben("Info", "SchachtelHoeheFuellen", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Info", "PaareZuerst", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Info", "AnschnitteIgnorieren", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Info", "StempelSchachteln", "0", cncOutPath & "\TC.nst")
        ' Schnittspalt copies SchnittspaltWert from the Betternest section of the same TC.nst when
        ' that key is non-empty, so "6" gives Schnittspalt=6, while a missing or empty key gives
        ' Schnittspalt=10.
        If INI.Lesen("Betternest", "SchnittspaltWert", cncOutPath & "\TC.nst") <> "" Then
            INI.Schreiben("Info", "Schnittspalt", INI.Lesen("Betternest", "SchnittspaltWert", cncOutPath & "\TC.nst"), cncOutPath & "\TC.nst")
        Else
            INI.Schreiben("Info", "Schnittspalt", "10", cncOutPath & "\TC.nst")
        End If
        INI.Schreiben("Info", "SchnittspaltProTeil", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Info", "Aufloesung", "1", cncOutPath & "\TC.nst")
        INI.Schreiben("Info", "Gittermass", "5", cncOutPath & "\TC.nst")
        INI.Schreiben("Info", "GeoLuecke", "0.500000", cncOutPath & "\TC.nst")
        INI.Schreiben("Info", "KomMode", "0", cncOutPath & "\TC.nst")
    End Sub

    ''' <summary>
    ''' partArray must hold at least 100 elements because index 99 is read; a shorter array raises
    ''' IndexOutOfRangeException partway through, leaving the section half written. Columns used: 0
    ''' quantity (Anzahl and Stueckzahl), 1 name (also Zimmernr), 2 and 3 the dimensions (DX/DY and
    ''' _rx/_ry), 5 material, 32 file name, 97 to 99 customer, position and order, and 6, 12, 15 and
    ''' 9 the four edges.
    ''' </summary>
    Private Sub writeBetternestTeil(ByVal partArray As String())
        ' The section number is the stored TeileAnzahl, which this method never changes; Val gives
        ' 0 for a missing key, so the first write lands in Teil0, and two calls with an unchanged
        ' count overwrite the same section.
        Dim partCurrentNumber As Integer = Val(INI.Lesen("Info", "TeileAnzahl", cncOutPath & "\TC.nst"))

        INI.Schreiben("Teil" & partCurrentNumber, "Dateiname", partArray(32), cncOutPath & "\TC.nst")
        INI.Schreiben("Teil" & partCurrentNumber, "Anzahl", partArray(0), cncOutPath & "\TC.nst")
        INI.Schreiben("Teil" & partCurrentNumber, "FuellAnzahl", "1", cncOutPath & "\TC.nst")
        INI.Schreiben("Teil" & partCurrentNumber, "IstAnzahl", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Teil" & partCurrentNumber, "Schrittwinkel", "90", cncOutPath & "\TC.nst")
        INI.Schreiben("Teil" & partCurrentNumber, "Prioritaet", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Teil" & partCurrentNumber, "Walzrichtung", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Teil" & partCurrentNumber, "Spiegelbar", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Teil" & partCurrentNumber, "EinpassTyp", "2", cncOutPath & "\TC.nst")
        INI.Schreiben("Teil" & partCurrentNumber, "Rechteckig", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Teil" & partCurrentNumber, "OberUnterSeite", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Teil" & partCurrentNumber, "Paarbildung", "0", cncOutPath & "\TC.nst")

        '20150922 IDName
        INI.Schreiben("Teil" & partCurrentNumber, "IDName", " ", cncOutPath & "\TC.nst")


        If INI.Lesen("hops", "BiesseNestMaterial", iniTelteDex) = "1" Or True Then
            ' Material is wrapped in single quotes, the same way Werkstoff is written in the
            ' Rohteil sections.
            INI.Schreiben("Teil" & partCurrentNumber, "Material", "'" & partArray(5) & "'", cncOutPath & "\TC.nst")
            INI.Schreiben("Teil" & partCurrentNumber, "Stueckzahl", partArray(0), cncOutPath & "\TC.nst")
            INI.Schreiben("Teil" & partCurrentNumber, "Useit", "1", cncOutPath & "\TC.nst")
            INI.Schreiben("Teil" & partCurrentNumber, "DX", partArray(2) & "", cncOutPath & "\TC.nst")
            INI.Schreiben("Teil" & partCurrentNumber, "DY", partArray(3), cncOutPath & "\TC.nst")
            INI.Schreiben("Teil" & partCurrentNumber, "Name", partArray(1), cncOutPath & "\TC.nst")

            INI.Schreiben("Teil" & partCurrentNumber, "Position", partArray(98), cncOutPath & "\TC.nst")
            INI.Schreiben("Teil" & partCurrentNumber, "Auftrag", partArray(99), cncOutPath & "\TC.nst")
            INI.Schreiben("Teil" & partCurrentNumber, "Kunde", partArray(97), cncOutPath & "\TC.nst")
            INI.Schreiben("Teil" & partCurrentNumber, "Zimmernr", partArray(1), cncOutPath & "\TC.nst")

            INI.Schreiben("Teil" & partCurrentNumber, "KanteV", partArray(6), cncOutPath & "\TC.nst")
            INI.Schreiben("Teil" & partCurrentNumber, "KanteH", partArray(12), cncOutPath & "\TC.nst")
            INI.Schreiben("Teil" & partCurrentNumber, "KanteL", partArray(15), cncOutPath & "\TC.nst")
            INI.Schreiben("Teil" & partCurrentNumber, "KanteR", partArray(9), cncOutPath & "\TC.nst")

            INI.Schreiben("Teil" & partCurrentNumber, "_rx", partArray(2), cncOutPath & "\TC.nst")
            INI.Schreiben("Teil" & partCurrentNumber, "_ry", partArray(3), cncOutPath & "\TC.nst")
        End If
    End Sub

    ''' <summary>
    ''' Appends a raw sheet section for usePartMaterialMat, unless a matching Werkstoff is already
    ''' found among the existing sections.
    ''' </summary>
    Private Sub writeBetternestRohteil(ByVal usePartMaterialFile As String, ByVal usePartMaterialMat As String)
        ' Example: a stored RohteileAnzahl of "2" gives 3, so Rohteil0 to Rohteil2 are checked,
        ' the count becomes 3 and the new section is Rohteil3. After the reset in
        ' writeBetternestInfo, the first sheet therefore lands in Rohteil1.
        Dim RohteileAnzahlInt As Integer = Val(INI.Lesen("Info", "RohteileAnzahl", cncOutPath & "\TC.nst")) + 1

        For i = 0 To RohteileAnzahlInt - 1
            ' A match ends the method before the count is raised, so the file is left unchanged.
            If INI.Lesen("Rohteil" & i, "Werkstoff", cncOutPath & "\TC.nst") = usePartMaterialMat Then Exit Sub
        Next

        INI.Schreiben("Info", "RohteileAnzahl", RohteileAnzahlInt, cncOutPath & "\TC.nst")

        ' These sizes are used only when no panel in cabPanelList matches the material.
        Dim bpPlatteLaenge As Double = 2800
        Dim bpPlatteBreite As Double = 2070
        Dim bpPlatteHoehe As Double = 19

        ' Only the first panel whose panelName equals the material supplies the raw length, width
        ' and thickness.
        Dim bpListPart As List(Of Panels) = (From part In cabPanelList
                                             Where part.panelName = usePartMaterialMat
                                             Select part).ToList

        If bpListPart.Count > 0 Then
            bpPlatteLaenge = bpListPart.Item(0).panelRawLength
            bpPlatteBreite = bpListPart.Item(0).panelRawWidth
            bpPlatteHoehe = bpListPart.Item(0).panelThickness
        End If

        INI.Schreiben("Rohteil" & RohteileAnzahlInt, "Dateiname", usePartMaterialFile, cncOutPath & "\TC.nst")
        INI.Schreiben("Rohteil" & RohteileAnzahlInt, "PlattenAnzahl", "100", cncOutPath & "\TC.nst")
        INI.Schreiben("Rohteil" & RohteileAnzahlInt, "Lagerbez", "''", cncOutPath & "\TC.nst")
        INI.Schreiben("Rohteil" & RohteileAnzahlInt, "Werkstoff", "'" & usePartMaterialMat & "'", cncOutPath & "\TC.nst")
        ' Breite takes the raw length and Hoehe the raw width. A decimal comma of the current
        ' culture is replaced to give the "." the rest of the file uses.
        INI.Schreiben("Rohteil" & RohteileAnzahlInt, "Breite", Replace(bpPlatteLaenge.ToString(), ",", "."), cncOutPath & "\TC.nst")
        INI.Schreiben("Rohteil" & RohteileAnzahlInt, "Hoehe", Replace(bpPlatteBreite.ToString(), ",", "."), cncOutPath & "\TC.nst")
        INI.Schreiben("Rohteil" & RohteileAnzahlInt, "Dicke", Replace(bpPlatteHoehe.ToString(), ",", "."), cncOutPath & "\TC.nst")
        INI.Schreiben("Rohteil" & RohteileAnzahlInt, "Randabstand", "10", cncOutPath & "\TC.nst")
        INI.Schreiben("Rohteil" & RohteileAnzahlInt, "Orientierung", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Rohteil" & RohteileAnzahlInt, "WendenUmAchse", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Rohteil" & RohteileAnzahlInt, "Walzrichtung", "0", cncOutPath & "\TC.nst")
        INI.Schreiben("Rohteil" & RohteileAnzahlInt, "NestRichtung", "0", cncOutPath & "\TC.nst")
    End Sub


    ''' <summary>
    ''' Lets the user pick a settings INI file and fills the CNC fields of the form from its CNC
    ''' section.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim openFileDialog1 As New OpenFileDialog
        openFileDialog1.InitialDirectory = iniTelteDex
        openFileDialog1.Filter = "INI (*.INI)|*.INI"
        ' On cancel, both the path and the fields keep their previous values.
        If openFileDialog1.ShowDialog() = DialogResult.OK Then


            ' This replaces the shared iniTelteDex path, so every later read of it uses the chosen
            ' file, not just the fields filled here.
            iniTelteDex = openFileDialog1.FileName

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

            ' TextBoxX22 shows tc2DCAD_EXE rather than a value read from the chosen file.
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

            ' The caption and tooltip of ButtonX6 are also taken from the chosen file.
            ButtonX6.Text = INI.Lesen("CNC", "Export", iniTelteDex)
            ButtonX6.Tooltip = INI.Lesen("CNC", "Export_Layout", iniTelteDex)

        End If
    End Sub

    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click


    End Sub

    ''' <summary>
    ''' ButtonX14 to ButtonX17 share one pattern: delete the previous output file in the startup
    ''' folder, ignoring any deletion error; point partCNCUse at partCNC; clear ListBox2; then call
    ''' a writer with checkVarsOnly set to True, which is put back to False only after that call
    ''' returns.
    ''' </summary>
    Private Sub ButtonX14_Click(sender As Object, e As EventArgs) Handles ButtonX14.Click
        Dim writeVarsPath As String = Application.StartupPath & "\CNCVarsOben.txt"

        If File.Exists(writeVarsPath) Then
            Try
                Kill(writeVarsPath)
            Catch ex As Exception
            End Try
        End If

        partCNCUse = partCNC

        checkVarsOnly = True
        ListBox2.Items.Clear()
        ' The top-side writer goes to CNCVarsOben.txt.
        tcCNC.writeTop(writeVarsPath, "")
        checkVarsOnly = False

    End Sub

    Private Sub ButtonX15_Click(sender As Object, e As EventArgs) Handles ButtonX15.Click
        Dim writeVarsPath As String = Application.StartupPath + "\CNCVarsUnten.txt"
        If File.Exists(writeVarsPath) Then
            Try
                Kill(writeVarsPath)
            Catch ex As Exception
            End Try
        End If

        partCNCUse = partCNC

        checkVarsOnly = True
        ListBox2.Items.Clear()
        ' The bottom-side writer goes to CNCVarsUnten.txt.
        tcCNC.writeBottom(writeVarsPath, "")
        checkVarsOnly = False

    End Sub

    Private Sub ButtonX16_Click(sender As Object, e As EventArgs) Handles ButtonX16.Click
        Dim writeVarsPath As String = Application.StartupPath + "\CNCVarsHdrill.txt"
        If File.Exists(writeVarsPath) Then
            Try
                Kill(writeVarsPath)
            Catch ex As Exception
            End Try
        End If

        partCNCUse = partCNC

        checkVarsOnly = True
        ListBox2.Items.Clear()
        ' The horizontal drilling writer goes to CNCVarsHdrill.txt.
        writeHDrill(writeVarsPath, "")
        checkVarsOnly = False

    End Sub

    Private Sub ButtonX17_Click(sender As Object, e As EventArgs) Handles ButtonX17.Click
        Dim writeVarsPath As String = Application.StartupPath + "\CNCVarsASaw.txt"
        If File.Exists(writeVarsPath) Then
            Try
                Kill(writeVarsPath)
            Catch ex As Exception
            End Try
        End If

        partCNCUse = partCNC

        checkVarsOnly = True
        ListBox2.Items.Clear()
        ' The angular saw writer takes only the path argument.
        writeAngularSaw(writeVarsPath)
        checkVarsOnly = False

    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The subject uses element 36 of the part list. The info line shows the cabinet as
        ' partCabinetActive + 1, so index 0 appears as 1, and its parts are joined with <br> for
        ' the ticket body.
        Dim problemCNC As String = "Problem bei Teil: " & partCNC.partListArray(36)
        Dim problemCNCInfo As String = "Schranknr.: " & partCNC.partCabinetActive + 1 & "<br>" & "Teilname: " & partCNC.partListArray(1)
        Dim rootName As String = "hotline"

        Dim fileToZip As String = Application.StartupPath & "\backup\hotline.zip"
        Dim timestampZip As Long


        Dim z As DateTime
        Dim jsDate As New DateTime
        z = Now()
        jsDate = z.ToUniversalTime
        ' Milliseconds since 1970-01-01 UTC, converted from Double to Long. For example, 1.5
        ' seconds after that moment gives 1500 and the name hotline1500.zip.
        timestampZip = (jsDate.Subtract(New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalMilliseconds)

        ' The same name serves as the remote upload file name and as fileUrlIn in the ticket
        ' request, which links the two.
        Dim addFileToZipURL As String = rootName & timestampZip & ".zip"

        ' The zip is built before the upload so that fileToZip exists when it is sent.
        TelteDex2017.addFilesToZip()

        ' The upload is not checked, and the ticket is requested even when the upload fails.
        UploadFile(fileToZip, "ftp://upload.example/archive/hotline/" & addFileToZipURL, "ftp-user", "<FTP_PASSWORD>")
        ' The contact id comes from the License section of the current settings file and is shown
        ' in TextBox1 of the modal dialog.
        contactIdZoho = INI.Lesen("License", "ContactIdForTickets", iniTelteDex)

        showTickets.ComboBox1.Visible = False
        showTickets.TextBox1.Visible = False
        showTickets.Label1.Visible = False
        showTickets.Button1.Text = "Ticket - " & useLanguage.ButtonNew_Neu
        showTickets.Text = problemCNC

        showTickets.TextBox1.Visible = True
        showTickets.TextBox1.Text = contactIdZoho
        showTickets.RichTextBox1.Text = ""
        showTickets.TopMost = True
        showTickets.ShowDialog()

        ' The ticket request is built only after the dialog closes. Its description joins the
        ' cabinet and part info, two line breaks and descriptionStr2.
        Dim urlTicket As String = urlAPITicketNeu
        urlTicket = urlTicket & "&deptId=<ZOHO_DEPARTMENT_ID>"
        urlTicket = urlTicket & "&contactId=" & contactIdZoho
        urlTicket = urlTicket & "&fileUrlIn=" & addFileToZipURL
        urlTicket = urlTicket & "&subjectIn=" & problemCNC
        urlTicket = urlTicket & "&descriptionIn1=" & problemCNCInfo & "<br><br>" & descriptionStr2

        Try
            ' A POST is sent with no body, and the response is only closed. Any failure, including
            ' a bad URL, shows one bilingual message with the exception text and is not retried.
            Dim wReq As WebRequest = WebRequest.Create(urlTicket)
            wReq.Method = "POST"
            Dim wResp As WebResponse = wReq.GetResponse()
            wResp.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Zugriff auf Ticketsystem!" & vbCrLf &
                   "Error while connecting to ticketsystem!" & vbCrLf &
                   ex.Message)
        End Try

    End Sub
End Class
