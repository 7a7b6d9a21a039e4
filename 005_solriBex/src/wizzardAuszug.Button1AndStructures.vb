' Lets the user pick a drawer from up to ten chained combo selections and store it on the active
' cabinet. The lower levels ComboBoxEx8, 9 and 10 each pair with a name combo (ComboBoxEx18, 19,
' 20). In BGR mode a choice refills the next level through fillComboBoxBGR, keeps its ID parts in
' checkStrDrawerIDs slots 7 to 9 and mirrors its name, while picking a name selects the matching
' item back. Outside BGR mode a change reruns selectList and fillGrid. Button1 turns the ten combo
' texts into a display name and a semicolon code, stores both by useCase, redraws and closes.
Partial Public Class wizzardAuszug
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks where Button1 stores the result: 0 sets cabDrawerName, 2 sets cabDrawerInteriorName,
    ''' and any other value sets drawerName on the front addressed by hotspotSelected.
    ''' </summary>
    Public useCase As Integer
    Public useCheckStr As String

    ''' <summary>
    ''' Level 7 of the cascade. Both lower levels are cleared and hidden first, so no stale choice
    ''' survives a change higher up.
    ''' </summary>
    Private Sub ComboBoxEx8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx8.SelectedIndexChanged
        ComboBoxEx9.Items.Clear()
        ComboBoxEx10.Items.Clear()
        ComboBoxEx9.Visible = False
        ComboBoxEx10.Visible = False
        ComboBoxEx20.Visible = False
        ' In BGR mode the numeric lead of the text goes to fillComboBoxBGR. Val reads digits up to
        ' the first slash, so "12/Blum/3/4" passes 12, and text without leading digits passes 0.
        If useBGR = 1 Then
            fillComboBoxBGR(7, Val(ComboBoxEx8.Text))
            Dim splitDrawerID() As String = Split(ComboBoxEx8.Text, "/")
            ' Only items with four or more slash parts count as a full selection. The ID kept is
            ' parts 0, 2 and 3 with name part 1 dropped, so "12/Blum/3/4" stores "12/3/4" and
            ' shows "Blum" in ComboBoxEx18.
            If splitDrawerID.Length > 3 Then
                checkStrDrawerIDs(7) = splitDrawerID(0) & "/" & splitDrawerID(2) & "/" & splitDrawerID(3)
                ComboBoxEx18.Text = splitDrawerID(1)
                If customerView = True Then ComboBoxEx19.Visible = True
            Else
                ' Without a full item nothing below level 7 is valid, so slots 8 and 9 are reset
                ' along with slot 7.
                checkStrDrawerIDs(7) = ""
                checkStrDrawerIDs(8) = ""
                checkStrDrawerIDs(9) = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""
                ComboBoxEx10.Visible = False
                ComboBoxEx20.Visible = False
                Dim splitDrawerIDCustomer() As String = Split(ComboBoxEx8.Text, "/")
                ' A shorter text still fills the name combo: with two or three parts, part 1 is
                ' shown, otherwise the whole text.
                If splitDrawerIDCustomer.Length > 1 Then
                    ComboBoxEx18.Text = splitDrawerIDCustomer(1)
                Else
                    ComboBoxEx18.Text = ComboBoxEx8.Text
                End If

                ComboBoxEx19.Text = ""
                ComboBoxEx20.Text = ""
            End If
        Else
            selectList()
            fillGrid()
        End If
        ' ComboBoxEx19 ends up visible exactly when ComboBoxEx9 is, whatever the branch above set.
        ComboBoxEx19.Visible = ComboBoxEx9.Visible
    End Sub
    ''' <summary>
    ''' Reverse lookup from the level 8 name to its item; it does nothing while ComboBoxEx19 is
    ''' hidden.
    ''' </summary>
    Private Sub ComboBoxEx19_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx19.SelectedIndexChanged
        If ComboBoxEx19.Visible = True Then
            ' An empty name clears the level 8 choice and hides the level 9 name combo.
            If ComboBoxEx19.Text = "" Then
                ComboBoxEx20.Visible = False
                ComboBoxEx9.Text = ""
                Exit Sub
            End If
            ' Items are matched on "/name/", so "Blum" finds "12/Blum/3/4" but not a longer name
            ' that merely contains it. With several matches the last one wins.
            For c As Integer = 0 To ComboBoxEx9.Items.Count - 1
                If ComboBoxEx9.Items(c).Contains("/" & ComboBoxEx19.Text & "/") = True And ComboBoxEx19.Text <> "" Then ComboBoxEx9.Text = ComboBoxEx9.Items(c)
            Next
        End If


    End Sub
    ''' <summary>
    ''' Level 8 takes the same steps as level 7, one level down: only level 9 is cleared, and the
    ''' result fills slot 8 and ComboBoxEx19.
    ''' </summary>
    Private Sub ComboBoxEx9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx9.SelectedIndexChanged
        ComboBoxEx10.Items.Clear()
        ComboBoxEx10.Visible = False
        If useBGR = 1 Then
            fillComboBoxBGR(8, Val(ComboBoxEx9.Text))
            Dim splitDrawerID() As String = Split(ComboBoxEx9.Text, "/")
            If splitDrawerID.Length > 3 Then
                checkStrDrawerIDs(8) = splitDrawerID(0) & "/" & splitDrawerID(2) & "/" & splitDrawerID(3)
                ComboBoxEx19.Text = splitDrawerID(1)
                If customerView = True Then ComboBoxEx20.Visible = True

            Else
                ' Losing the level 8 item also invalidates level 9, so both slots are reset.
                checkStrDrawerIDs(8) = ""
                checkStrDrawerIDs(9) = ""
                ComboBoxEx10.Text = ""
                Dim splitDrawerIDCustomer() As String = Split(ComboBoxEx9.Text, "/")
                If splitDrawerIDCustomer.Length > 1 Then
                    ComboBoxEx19.Text = splitDrawerIDCustomer(1)
                Else
                    ComboBoxEx19.Text = ComboBoxEx9.Text
                End If
                ComboBoxEx20.Text = ""
            End If
        Else
            selectList()
            fillGrid()
        End If
        ' Keeps the level 9 name combo in step with ComboBoxEx10's visibility.
        ComboBoxEx20.Visible = ComboBoxEx10.Visible
    End Sub
    Private Sub ComboBoxEx20_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx20.SelectedIndexChanged
        ' Like the level 9 lookup, items are matched on "/name/", so a name cannot match inside
        ' another part, and the last match wins.
        For c As Integer = 0 To ComboBoxEx10.Items.Count - 1
            If ComboBoxEx10.Items(c).Contains("/" & ComboBoxEx20.Text & "/") = True And ComboBoxEx20.Text <> "" Then ComboBoxEx10.Text = ComboBoxEx10.Items(c)
        Next
    End Sub

    ''' <summary>
    ''' Last level: it has nothing below it to clear, so only slot 9 and ComboBoxEx20 are updated.
    ''' </summary>
    Private Sub ComboBoxEx10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx10.SelectedIndexChanged
        If useBGR = 1 Then
            fillComboBoxBGR(9, Val(ComboBoxEx10.Text))
            Dim splitDrawerID() As String = Split(ComboBoxEx10.Text, "/")
            If splitDrawerID.Length > 3 Then
                checkStrDrawerIDs(9) = splitDrawerID(0) & "/" & splitDrawerID(2) & "/" & splitDrawerID(3)
                ComboBoxEx20.Text = splitDrawerID(1)
            Else
                checkStrDrawerIDs(9) = ""
                Dim splitDrawerIDCustomer() As String = Split(ComboBoxEx10.Text, "/")
                If splitDrawerIDCustomer.Length > 1 Then
                    ComboBoxEx20.Text = splitDrawerIDCustomer(1)
                Else
                    ComboBoxEx20.Text = ComboBoxEx10.Text
                End If
            End If
        Else
            selectList()
            fillGrid()
        End If


    End Sub

    ''' <summary>
    ''' Builds two strings from ComboBoxEx1 to ComboBoxEx10: name, the display text, and
    ''' drawerNameComplete, the code. ComboBoxEx1's text starts both as it stands. Each later combo
    ''' adds " - " plus its name part to name, and ";" plus its ID parts to the code.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim drawerNameComplete As String = "Zargen"
        Dim name As String = "Zargen"
        Dim nameArray() As String = Split(ComboBoxEx1.Text, "/")
        drawerNameComplete = ComboBoxEx1.Text
        name = ComboBoxEx1.Text
        Dim nameArray1() As String = Split(ComboBoxEx2.Text, "/")
        ' A combo with fewer than four parts adds no name and writes -1 as its code placeholder,
        ' so every position keeps its place. Example: ComboBoxEx1 "Tandem", ComboBoxEx2
        ' "12/Blum/3/4" and ComboBoxEx3 to 9 empty give name "Tandem - Blum" and code
        ' "Tandem;12/3/4;-1;-1;-1;-1;-1;-1;-1" before the last entry.
        If nameArray1.Length > 3 Then
            drawerNameComplete = drawerNameComplete & ";" & nameArray1(0) & "/" & nameArray1(2) & "/" & nameArray1(3)
            name = name & " - " & nameArray1(1)
        Else
            drawerNameComplete = drawerNameComplete & ";" & -1
        End If
        Dim nameArray2() As String = Split(ComboBoxEx3.Text, "/")
        If nameArray2.Length > 3 Then
            drawerNameComplete = drawerNameComplete & ";" & nameArray2(0) & "/" & nameArray2(2) & "/" & nameArray2(3)
            name = name & " - " & nameArray2(1)
        Else
            drawerNameComplete = drawerNameComplete & ";" & -1
        End If
        Dim nameArray3() As String = Split(ComboBoxEx4.Text, "/")
        If nameArray3.Length > 3 Then
            drawerNameComplete = drawerNameComplete & ";" & nameArray3(0) & "/" & nameArray3(2) & "/" & nameArray3(3)
            name = name & " - " & nameArray3(1)
        Else
            drawerNameComplete = drawerNameComplete & ";" & -1
        End If
        Dim nameArray4() As String = Split(ComboBoxEx5.Text, "/")
        If nameArray4.Length > 3 Then
            drawerNameComplete = drawerNameComplete & ";" & nameArray4(0) & "/" & nameArray4(2) & "/" & nameArray4(3)
            name = name & " - " & nameArray4(1)
        Else
            drawerNameComplete = drawerNameComplete & ";" & -1
        End If
        Dim nameArray5() As String = Split(ComboBoxEx6.Text, "/")
        If nameArray5.Length > 3 Then
            drawerNameComplete = drawerNameComplete & ";" & nameArray5(0) & "/" & nameArray5(2) & "/" & nameArray5(3)
            name = name & " - " & nameArray5(1)
        Else
            drawerNameComplete = drawerNameComplete & ";" & -1
        End If
        Dim nameArray6() As String = Split(ComboBoxEx7.Text, "/")
        If nameArray6.Length > 3 Then
            drawerNameComplete = drawerNameComplete & ";" & nameArray6(0) & "/" & nameArray6(2) & "/" & nameArray6(3)
            name = name & " - " & nameArray6(1)
        Else
            drawerNameComplete = drawerNameComplete & ";" & -1
        End If

        ' Levels 7 to 9 of the cascade follow in the same format.
        Dim nameArraycombo1() As String = Split(ComboBoxEx8.Text, "/")
        If nameArraycombo1.Count > 3 Then
            drawerNameComplete = drawerNameComplete & ";" & nameArraycombo1(0) & "/" & nameArraycombo1(2) & "/" & nameArraycombo1(3)
            name = name & " - " & nameArraycombo1(1)
        Else
            drawerNameComplete = drawerNameComplete & ";" & -1
        End If
        Dim nameArraycombo2() As String = Split(ComboBoxEx9.Text, "/")
        If nameArraycombo2.Count > 3 Then
            drawerNameComplete = drawerNameComplete & ";" & nameArraycombo2(0) & "/" & nameArraycombo2(2) & "/" & nameArraycombo2(3)
            name = name & " - " & nameArraycombo2(1)
        Else
            drawerNameComplete = drawerNameComplete & ";" & -1
        End If
        Dim nameArraycombo3() As String = Split(ComboBoxEx10.Text, "/")
        If nameArraycombo3.Count > 3 Then
            drawerNameComplete = drawerNameComplete & ";" & nameArraycombo3(0) & "/" & nameArraycombo3(2) & "/" & nameArraycombo3(3)
            name = name & " - " & nameArraycombo3(1)
        Else
            drawerNameComplete = drawerNameComplete & ";"
        End If
        ' The stored value is name, then "$", then the code, with the display part before the "$".
        ' The matching TelteDex2017 combo shows only the name.
        If useCase = 0 Then
            cabParameterList(cabParameterActive).cabDrawerName = name & "$" & drawerNameComplete
            TelteDex2017.ComboBoxItem3.Text = name
        ElseIf useCase = 2 Then
            cabParameterList(cabParameterActive).cabDrawerInteriorName = name & "$" & drawerNameComplete
            TelteDex2017.ComboBoxItem16.Text = name
        Else
            ' hotspotSelected is split on "_": part 1 indexes cabAreaList and part 2 the fronts of
            ' that area, so it needs at least three parts.
            Dim hotspotArray() As String = Split(hotspotSelected, "_")
            Dim useFront As cabAreaParameter.front = cabParameterList(cabParameterActive).cabAreaList(hotspotArray(1)).cabAreaParameters.fronts(hotspotArray(2))
            Dim useFronts As cabAreaParameter = cabParameterList(cabParameterActive).cabAreaList(hotspotArray(1)).cabAreaParameters
            ' An empty first combo clears the front's drawer and the text passed to SettingsFront,
            ' instead of storing an empty code.
            If ComboBoxEx1.Text = "" Then
                useFront.drawerName = ""
                SettingsFront.PelraToAuszugStr = ""
            Else
                useFront.drawerName = name & "$" & drawerNameComplete
                SettingsFront.PelraToAuszugStr = name
            End If
            Close()
        End If
        TelteDex2017.drawCabinetLocal(0)
        Close()
    End Sub

    Private Sub ComboBoxEx2_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxEx2.TextChanged
        If ComboBoxEx2.Text = "" Then
            useCheckStr = useCheckStr
        End If
    End Sub

    ''' <summary>
    ''' Holds a condition string keyed by two integer IDs. BGRObjektBedingungen has the same layout.
    ''' </summary>
    Public Structure BGRMatBedingungen
        Public NodeID As Integer
        Public ObjektID As Integer
        Public Bedingung As String
    End Structure

    ''' <summary>
    ''' Every value, including depth, diameter and the X, Y and Z distances, is kept as a string, so
    ''' numeric use needs a conversion.
    ''' </summary>
    Public Structure BGRObjektBearbeitungen
        Public bearbName As String
        Public bearbText As String
        Public bearbReferenz As String
        Public bearbRichtung As String
        Public bearbTiefe As String
        Public bearbDurchmesser As String
        Public bearbDistX As String
        Public bearbDistY As String
        Public bearbDistZ As String
        Public bearbMirror As String
    End Structure

    Public Structure BGRObjektBedingungen
        Public NodeID As Integer
        Public ObjektID As Integer
        Public Bedingung As String
    End Structure

    ''' <summary>
    ''' Mixes integer node and reference fields with string fields, the default flag among them.
    ''' </summary>
    Public Structure BGRObjektKetten
        Public StartNode As String
        Public NodeID As Integer
        Public Hauptgruppe As String
        Public RefTop As Integer
        Public RefBottom As Integer
        Public RefObjektTyp As String
        Public RefObjektWert As String
        Public IsDefaultWert As String
        Public WertAbfragen As String
    End Structure

    ''' <summary>
    ''' Price and ID are strings here too, so numeric use needs a conversion.
    ''' </summary>
    Public Structure BGRObjektMatDaten
        Public matName As String
        Public matText As String
        Public matPreis As String
        Public matID As String
    End Structure

    ''' <summary>
    ''' The count is a string like the other fields.
    ''' </summary>
    Public Structure BGRObjektMatReferenz
        Public objektGruppe As String
        Public objektName As String
        Public objektID As String
        Public objektTyp As String
        Public objektAnzahl As String
    End Structure
End Class
