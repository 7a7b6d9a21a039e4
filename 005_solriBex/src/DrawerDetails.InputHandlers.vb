Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Partial Public Class DrawerDetails
    Inherits System.Windows.Forms.Form

    Private Sub ComboBoxEx2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEx2.SelectedIndexChanged

        If drawID = 11 Then

            If ComboBoxEx2.Text = cabConstants.nameSeite Then

                markerPosX = 19
                markerPosY = 0
                markerPosZ = 425


            ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxFront Then

                markerPosX = 50
                markerPosY = 0
                markerPosZ = 425

            ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxFront Then

                markerPosX = 50
                markerPosY = 0
                markerPosZ = 425


            ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxBack Then

                markerPosX = 19 + Val(Replace(TextBoxX9.Text, ",", "."))
                markerPosY = Val(Replace(TextBoxX11.Text, ",", ".")) + 32
                markerPosZ = 448

            ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerFront Then

                markerPosX = 5
                markerPosY = 0
                markerPosZ = 425

            ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxSideLeft Then

                markerPosX = 29
                markerPosY = 0
                markerPosZ = 425

            ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerboxBottom Then

                markerPosX = 29
                markerPosY = 0
                markerPosZ = 425


            ElseIf ComboBoxEx2.Text = cabConstants.nameBodenUnten Then

                markerPosX = 29
                markerPosY = 0
                markerPosZ = 19


            ElseIf ComboBoxEx2.Text = cabConstants.nameDrawerFront & " : " & useLanguage.SettingsFreePattern_UntenLinks Then

                markerPosX = 19
                markerPosY = 0
                markerPosZ = 19

            End If
            redrawAll()
        End If
    End Sub


    Private Sub ComboBoxEx3_SelectedIndexChangedCall()

        ComboBoxEx5.Items.Clear()
        ComboBoxEx5.Text = ""
        For Each eDrawer As cncDrawers In cabCNCDrawersList

            If eDrawer.drawerFamilyName = ComboBoxEx3.Text Then


                Dim newChanged As String = eDrawer.drawerName
                If ComboBoxEx5.Items.Contains(newChanged) Then
                    Dim nameID As Integer = 1
                    newChanged = eDrawer.drawerName & "&&" & nameID
                    Do While ComboBoxEx5.Items.Contains(newChanged)
                        nameID = nameID + 1
                        newChanged = eDrawer.drawerName & "&&" & nameID
                    Loop

                    eDrawer.drawerName = newChanged
                End If


                ComboBoxEx5.Items.Add(eDrawer.drawerName)

                If eDrawer.drawerMake = 0 Then eDrawer.drawerMake = 2
                ComboBoxEx4.Text = ComboBoxEx4.Items(eDrawer.drawerMake - 1)

                If eDrawer.drawerMake = 2 Then
                    detailIDrawerB = 4
                Else
                    detailIDrawerB = 1
                End If
                If eDrawer.drawerType = 1 Then
                    CheckBoxX2.Checked = False
                Else
                    CheckBoxX2.Checked = True
                End If

                TextBoxX7.Text = eDrawer.drawerMinHeight
                TextBoxX8.Text = eDrawer.drawerMinDepth

                If eDrawer.drawerMake = 2 Then
                    TextBoxX9.Text = eDrawer.drawerDistToSideBackSystemDrawer
                    TextBoxX10.Text = eDrawer.drawerDistToSideBottomSystemDrawer
                    If eDrawer.drawerDistToBottomBottomSystemDrawer <> 0 Then TextBoxX10.Text = eDrawer.drawerDistToSideBottomSystemDrawer & "/" & eDrawer.drawerDistToBottomBottomSystemDrawer
                    TextBoxX11.Text = eDrawer.drawerLengthBottomSystemDrawer
                Else
                    TextBoxX9.Text = eDrawer.drawerDistToSideWoodenDrawer
                    TextBoxX10.Text = eDrawer.drawerDistToElementBelow
                    TextBoxX11.Text = eDrawer.drawerLengthWoodenDrawer
                End If

                TextBoxX12.Text = eDrawer.drawerHeightBackSystemDrawer
                TextBoxX13.Text = eDrawer.drawerSafetyDistBottom


                currentDrawer.Clear()

            End If
        Next
    End Sub
    Private Sub ComboBoxEx3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEx3.SelectedIndexChanged
        ignoreTextChanged = True
        If drawID = 11 Then

            ComboBoxEx3_SelectedIndexChangedCall()

        End If
        redrawAll()
        ignoreTextChanged = False

    End Sub


    Private Sub ComboBoxEx4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEx4.SelectedIndexChanged
        If drawID = 11 Then
            If Val(ComboBoxEx4.Text) = 1 Then
                detailIDrawerB = 1
                If useLanguage.ButtonNew_Neu = "Neu" Then
                    Me.LabelX8.Text = "Luft zur Seite"
                Else
                    Me.LabelX8.Text = useLanguage.SettingsDrawerGapToSide
                End If
            ElseIf Val(ComboBoxEx4.Text) = 2 Then
                detailIDrawerB = 4
                If useLanguage.ButtonNew_Neu = "Neu" Then
                    Me.LabelX8.Text = "Abstand RW"
                Else
                    Me.LabelX8.Text = useLanguage.detailsAbstRW
                End If
            End If

            redrawAll()
        End If

    End Sub


    Private Sub ComboBoxEx5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEx5.SelectedIndexChanged
        ignoreTextChanged = True
        If drawID = 11 Then

            If ComboBoxEx5.Text = ComboBoxEx5.Items(0).ToString And False Then
                Dim eingabe As String = InputBox(useLanguage.ArtikelFormNameLanguage, useLanguage.msgCopy & " : " & useLanguage.ButtonItem43_Schublade, lastSelectedDrawer & "_1")
                For Each eDrawer As cncDrawers In cabCNCDrawersList
                    If eDrawer.drawerName = lastSelectedDrawer And eDrawer.drawerFamilyName = ComboBoxEx3.Text Then
                        cabCNCDrawersList.Add(eDrawer.Clone)
                        cabCNCDrawersList.Last.drawerName = eingabe

                        Exit For
                    End If
                Next
            Else

                lastSelectedDrawer = ComboBoxEx5.Text
                For Each eDrawer As cncDrawers In cabCNCDrawersList

                    If eDrawer.drawerName = ComboBoxEx5.Text And eDrawer.drawerFamilyName = ComboBoxEx3.Text Then

                        TextBoxX8.Text = eDrawer.drawerMinDepth
                        TextBoxX7.Text = eDrawer.drawerMinHeight

                        currentDrawer.Clear()
                        holeSelected = -1
                        For Each drawerHole As cncHoles In eDrawer.drawerHoles
                            currentDrawer.Add(drawerHole)
                        Next

                        If eDrawer.drawerMake = 1 Then
                            TextBoxX9.Text = eDrawer.drawerDistToSideWoodenDrawer
                            TextBoxX10.Text = eDrawer.drawerDistToElementBelow
                            TextBoxX11.Text = eDrawer.drawerLengthWoodenDrawer
                        Else
                            TextBoxX9.Text = eDrawer.drawerDistToSideBackSystemDrawer
                            TextBoxX10.Text = eDrawer.drawerDistToSideBottomSystemDrawer
                            If eDrawer.drawerDistToBottomBottomSystemDrawer <> 0 Then TextBoxX10.Text = eDrawer.drawerDistToSideBottomSystemDrawer & "/" & eDrawer.drawerDistToBottomBottomSystemDrawer
                            TextBoxX11.Text = eDrawer.drawerLengthBottomSystemDrawer
                            TextBoxX12.Text = eDrawer.drawerHeightBackSystemDrawer
                            TextBoxX13.Text = eDrawer.drawerSafetyDistBottom
                        End If
                        If eDrawer.drawerType = 1 Then
                            CheckBoxX2.Checked = False
                        Else
                            CheckBoxX2.Checked = True

                        End If

                        Exit For
                    End If
                Next
            End If

            redrawAll()
        End If
        ignoreTextChanged = False
    End Sub

    Private Sub ComboBoxEx1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEx1.SelectedIndexChanged
    End Sub
    Private Sub ComboBoxEx1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEx1.TextChanged

    End Sub
    Private Sub ComboBoxEx2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxEx2.TextChanged


    End Sub
    Private Sub CheckBoxX2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxX2.CheckedChanged
        redrawAll()
    End Sub


    Private Sub TextBoxX8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxX8.TextChanged
        If Val(TextBoxX8.Text) > 50 And ignoreTextChanged = False Then redrawAll()
    End Sub


    Private Sub TextBoxX7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxX7.TextChanged
        If Val(TextBoxX7.Text) > 0 And ignoreTextChanged = False Then redrawAll()
    End Sub

    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TextBoxX7_GotFocus(sender As Object, e As EventArgs) Handles TextBoxX7.GotFocus
        idTextbox = 7
        Call redrawAll()
    End Sub

    Private Sub TextBoxX8_GotFocus(sender As Object, e As EventArgs) Handles TextBoxX8.GotFocus
        idTextbox = 8
        Call redrawAll()
    End Sub

    Private Sub TextBoxX9_GotFocus(sender As Object, e As EventArgs) Handles TextBoxX9.GotFocus
        idTextbox = 9
        Call redrawAll()
    End Sub

    Private Sub TextBoxX10_GotFocus(sender As Object, e As EventArgs) Handles TextBoxX10.GotFocus
        idTextbox = 10
        Call redrawAll()
    End Sub

    Private Sub TextBoxX11_GotFocus(sender As Object, e As EventArgs) Handles TextBoxX11.GotFocus
        idTextbox = 11
        Call redrawAll()
    End Sub

    Private Sub TextBoxX12_GotFocus(sender As Object, e As EventArgs) Handles TextBoxX12.GotFocus
        idTextbox = 12
        Call redrawAll()
    End Sub

    Private Sub TextBoxX13_GotFocus(sender As Object, e As EventArgs) Handles TextBoxX13.GotFocus
        idTextbox = 13
        Call redrawAll()
    End Sub

    Private Sub TextBoxX7_LostFocus(sender As Object, e As EventArgs) Handles TextBoxX7.LostFocus
        idTextbox = -1
        Call redrawAll()
    End Sub

    Private Sub TextBoxX8_LostFocus(sender As Object, e As EventArgs) Handles TextBoxX8.LostFocus
        idTextbox = -1
        Call redrawAll()
    End Sub

    Private Sub TextBoxX9_LostFocus(sender As Object, e As EventArgs) Handles TextBoxX9.LostFocus
        idTextbox = -1
        Call redrawAll()
    End Sub

    Private Sub TextBoxX10_LostFocus(sender As Object, e As EventArgs) Handles TextBoxX10.LostFocus
        idTextbox = -1
        Call redrawAll()
    End Sub

    Private Sub TextBoxX11_LostFocus(sender As Object, e As EventArgs) Handles TextBoxX11.LostFocus
        idTextbox = -1
        Call redrawAll()
    End Sub

    Private Sub TextBoxX12_LostFocus(sender As Object, e As EventArgs) Handles TextBoxX12.LostFocus
        idTextbox = -1
        Call redrawAll()
    End Sub

    Private Sub TextBoxX13_LostFocus(sender As Object, e As EventArgs) Handles TextBoxX13.LostFocus
        idTextbox = -1
        Call redrawAll()
    End Sub

    Private Sub TextBoxX9_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX9.TextChanged
        If ignoreTextChanged Then Exit Sub
        Call redrawAll()
    End Sub

    Private Sub TextBoxX10_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX10.TextChanged
        If ignoreTextChanged Then Exit Sub
        Call redrawAll()
    End Sub

    Private Sub TextBoxX11_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX11.TextChanged
        If ignoreTextChanged Then Exit Sub
        Call redrawAll()
    End Sub

    Private Sub TextBoxX12_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX12.TextChanged
        If ignoreTextChanged Then Exit Sub
        Call redrawAll()
    End Sub


    Private Sub ButtonX10_Click(sender As Object, e As EventArgs) Handles ButtonX10.Click
        Dim kdSoftware As String = "tapio"
        If TextBoxX1.Text.ToUpper = "IFURN" And kdSoftware = "tapio" Then
            Dim url0 As String = "https://stageconnect.ifurn.net/"
            Dim client As New RestSharp.RestClient(url0)
            Dim request As New RestSharp.RestRequest("login-with-token", RestSharp.Method.POST)

            request.AddParameter("elogin_login[action]", "loginwithToken")

            Dim iFurnToken As String = cabMath.readRegistry("iFurnToken", "")
            If iFurnToken = "" Then
                iFurnToken = InputBox("iFurn Logindaten (Tapio) sind nicht korrekt!" & vbCrLf & "Bitte Token eingeben:", "", "")
                If iFurnToken <> "" Then
                    Call cabMath.writeRegistry("iFurnToken", iFurnToken)
                End If
            End If
            request.AddParameter("elogin_login[token]", iFurnToken)
            request.AddParameter("L", "0")

            Dim ret As String = client.Execute(request).Content
            If ret.Contains("<?xml") Then
                MsgBox("iFurn Logindaten sind nicht korrekt!")
                iFurnToken = InputBox("iFurn Logindaten (Tapio) sind nicht korrekt!" & vbCrLf & "Bitte Token eingeben:", "", iFurnToken)
                If iFurnToken <> "" Then
                    Call cabMath.writeRegistry("iFurnToken", iFurnToken)
                End If

            Else
                Dim firstValue As String = "composer_sub_drawerSys"
                If ComboBoxEx4.Text = ComboBoxEx4.Items(0) Then firstValue = "Holzschubkasten"

                Dim secondValue As String = "Frontauszug"
                If Me.CheckBoxX2.Checked Then
                    secondValue = "Innenauszug"
                End If

                Dim thickValue1 As String = "19"
                Dim thickValue2 As String = "19"

                Dim dimValue1 As String = "400"
                Dim dimValue2 As String = "380"
                Dim dimValue3 As String = "600"

                If Val(TextBoxX8.Text) > 0 Then dimValue2 = TextBoxX8.Text
                If Val(TextBoxX7.Text) > 0 Then dimValue1 = TextBoxX7.Text

                Dim url As String = url0
                url = url & "?id=120&"
                url = url & "api_communicator[command]=openComposer&"
                url = url & "api_communicator[article]=composer_flex&"
                url = url & "api_communicator[pVarString]=iF_subA:=" & firstValue & "|Anschlagart:=" & secondValue & "|iF_fr_thk:=" & thickValue2 & "|iF_sp_thk:=" & thickValue1 & "|iF_cab_ih:=" & dimValue1 & "|iF_cab_id:=" & dimValue2 & "|iF_cab_iw:=" & dimValue3 & "&"
                url = url & "api_communicator[redirect]=1&"
                url = url & "api_communicator[autoSave]=1&"
                url = url & "FE_SESSION_KEY=" & ret.ToString()
                Process.Start(url)


            End If
            Exit Sub
        ElseIf TextBoxX1.Text.ToUpper = "IFURN" And kdSoftware <> "tapio" Then

            Dim url0 As String = "https://stageconnect.ifurn.net/"
            Dim client As New RestSharp.RestClient(url0)
            Dim request As New RestSharp.RestRequest("index.php", RestSharp.Method.POST)

            request.AddHeader("content-type", "application/x-www-form-urlencoded, charset=UTF-8")

            request.AddParameter("ifurnPid", "0")

            request.AddParameter("submit", "Login")
            request.AddParameter("logintype", "login")
            request.AddParameter("tx_ifurn_ifurn[command]", "login")
            request.AddParameter("pid", "22")
            request.AddParameter("L", "0")

            Dim iFurnUser As String = cabMath.readRegistry("iFurnUser", "")
            Dim iFurnPWD As String = cabMath.readRegistry("iFurnPWD", "")
            If iFurnUser = "" Then
                iFurnUser = InputBox("iFurn Logindaten sind nicht korrekt!" & vbCrLf & "Bitte user eingeben:", "", "")
                If iFurnUser <> "" Then
                    Call cabMath.writeRegistry("iFurnUser", iFurnUser)
                End If
            End If
            If iFurnPWD = "" Then
                iFurnPWD = InputBox("iFurn Logindaten sind nicht korrekt!" & vbCrLf & "Bitte PWD eingeben:", "", "")
                If iFurnPWD <> "" Then
                    Call cabMath.writeRegistry("iFurnPWD", iFurnPWD)
                End If
            End If
            request.AddParameter("user", iFurnUser)
            request.AddParameter("pass", iFurnPWD)

            request.AddParameter("productSystem", "TelteDex")

            Dim ret As String = client.Execute(request).Content
            If ret.Contains("<?xml") Then
                MsgBox("iFurn Logindaten sind nicht korrekt!")
                iFurnUser = InputBox("iFurn Logindaten sind nicht korrekt!" & vbCrLf & "Bitte user eingeben:", "", iFurnUser)
                If iFurnUser <> "" Then
                    Call cabMath.writeRegistry("iFurnUser", iFurnUser)
                End If
                iFurnPWD = InputBox("iFurn Logindaten sind nicht korrekt!" & vbCrLf & "Bitte PWD eingeben:", "", iFurnPWD)
                If iFurnPWD <> "" Then
                    Call cabMath.writeRegistry("iFurnPWD", iFurnPWD)
                End If

            Else


                Dim firstValue As String = "composer_sub_drawerSys"
                If ComboBoxEx4.Text = ComboBoxEx4.Items(0) Then firstValue = "Holzschubkasten"

                Dim secondValue As String = "Frontauszug"
                If Me.CheckBoxX2.Checked Then
                    secondValue = "Innenauszug"
                End If

                Dim thickValue1 As String = "19"
                Dim thickValue2 As String = "19"

                Dim dimValue1 As String = "400"
                Dim dimValue2 As String = "380"
                Dim dimValue3 As String = "600"

                If Val(TextBoxX8.Text) > 0 Then dimValue2 = TextBoxX8.Text
                If Val(TextBoxX7.Text) > 0 Then dimValue1 = TextBoxX7.Text

                Dim url As String = url0
                url = url & "?id=120&"
                url = url & "api_communicator[command]=openComposer&"
                url = url & "api_communicator[article]=composer_flex&"
                url = url & "api_communicator[pVarString]=iF_subA:=" & firstValue & "|Anschlagart:=" & secondValue & "|iF_fr_thk:=" & thickValue2 & "|iF_sp_thk:=" & thickValue1 & "|iF_cab_ih:=" & dimValue1 & "|iF_cab_id:=" & dimValue2 & "|iF_cab_iw:=" & dimValue3 & "&"
                url = url & "api_communicator[redirect]=1&"
                url = url & "api_communicator[autoSave]=1&"
                url = url & "FE_SESSION_KEY=" & ret.ToString()
                Process.Start(url)


            End If
            Exit Sub
        Else
            Dim openFileDialog1 As New OpenFileDialog()
            openFileDialog1.Filter = "tcHW Files (*.tcHW)|*.tcHW|csv (*.csv)|*.csv|ixm (*.ixm)|*.ixm|dwg (*.dwg)|*.dwg"
            If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                TextBoxX1.Text = openFileDialog1.FileName
            End If
        End If

    End Sub


    Private Sub ButtonX9_Click(sender As Object, e As EventArgs) Handles ButtonX9.Click
        If Me.TextBoxX1.Text.EndsWith(".dwg") Then
            Call importDWG(TextBoxX1.Text)
        ElseIf Me.TextBoxX1.Text.EndsWith(".ixm") Then
            Call importICM(TextBoxX1.Text)
            Call redrawAll()
        ElseIf TextBoxX1.Text.EndsWith(".csv") And startPelraTo = False Then
            Call importDrawerHettich(TextBoxX1.Text)
        ElseIf TextBoxX1.Text.EndsWith(".csv") And startPelraTo = True Then
            Call importBeschlagPelraTo(TextBoxX1.Text, "Schubkasten")
        Else
            ImportHardware.ImportDrawers_TCHW(TextBoxX1.Text)
            ImportHardware.ButtonX1.Text = useLanguage.detailsImport
            ImportHardware.Show()
        End If

    End Sub
    Public Sub importDWG(ByVal fileName As String)
        If System.IO.File.Exists(fileName) = True Then

            Dim countPre As Integer = ViewportLayout1.Entities.Count

            Dim reader As New devDept.Eyeshot.Translators.ReadAutodesk(fileName)
            reader.DoWork()
            reader.AddToScene(ViewportLayout1)
            Dim numEntities = ViewportLayout1.Entities.Count - countPre

            For c = countPre To ViewportLayout1.Entities.Count - 1
                Dim l As String = ViewportLayout1.Entities(c).LayerName

            Next


            ViewportLayout1.Entities.Regen()
            ViewportLayout1.Refresh()

        End If


    End Sub


End Class
