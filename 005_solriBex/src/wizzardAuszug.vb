' Lets the user pick drawer options through a row of combo boxes whose choices come from data
' tables or from drawer wizard strings. On load it reads a customer-view flag from the INI file.
' When useBGR is 1, it reads six CSV tables from the assembly folder into lists held outside this
' class part, gives the first and eleventh combo boxes fixed choices, and restores an earlier
' selection from useCheckStrArray. When useBGR is not 1, initGrid rebuilds the grid columns and
' clears the combo boxes. It then has fillComboBox collect the first parameter's values from every
' drawer before selectList and fillGrid run.
Imports System.IO
Imports DevComponents.DotNetBar
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Partial Public Class wizzardAuszug
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets up the form before it is shown; in the useBGR branch, combo boxes 2 to 10 are hidden
    ''' and not filled here.
    ''' </summary>
    Private Sub wizzardAuszug_Load(sender As Object, e As EventArgs) Handles Me.Load

        DataGridViewX1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        ' customerView starts True, and only a returned value of exactly "0" turns it off, so any
        ' other INI result keeps the customer view.
        customerView = True
        If INI.Lesen("PelraTo", "customer", iniTelteDex) = "0" Then customerView = False

        ' CheckBox1 stays hidden, though its Checked state is still set from useCase further down.
        CheckBox1.Visible = False

        ' All table loading and combo setup happen only when useBGR is exactly 1; for any other
        ' value the handler ends after the flag and checkbox steps.
        If useBGR = 1 Then
            ' Each file name is appended with a leading backslash, so the folder path should not
            ' end in one or the path gets a doubled separator.
            Dim baugruppenPfad As String = m3BaugruppenPfad
            Dim pfadBGRObjektKetten As String = baugruppenPfad & "\BGRObjektKetten.csv"
            Dim pfadBGRObjektBedingungen As String = baugruppenPfad & "\BGRObjektBedingungen.csv"
            Dim pfadBGRMatReferenzen As String = baugruppenPfad & "\BGRObjektMatReferenzen.csv"
            Dim pfadBGRMatDatenReferenzen As String = baugruppenPfad & "\BGRObjektMatDaten.csv"
            Dim pfadBGRMatBedingungen As String = baugruppenPfad & "\BGRMaterialBedingungen.csv"
            Dim pfadBGRMatBearbeitungen As String = baugruppenPfad & "\BGRMaterialBearbeitungen.csv"

            ' If the chain file is absent, none of the six tables are read and no combo box is set
            ' up.
            If File.Exists(pfadBGRObjektKetten) = True Then
                Dim fs As FileStream
                Dim sr As StreamReader
                Dim datenZeile As String()
                fs = New FileStream(pfadBGRObjektKetten, FileMode.Open, FileAccess.Read)
                sr = New StreamReader(fs, System.Text.Encoding.Default)
                ' Each list is created anew on every load, so reopening the form does not append
                ' rows to earlier contents.
                dataWizzardList = New List(Of BGRObjektKetten)
                ' The Try spans all six reads. Each earlier reader pair is disposed inline before
                ' the variables are reused, and Finally disposes the pair that is open when the
                ' block exits. There is no Catch, so a read or parse error propagates out of the
                ' Load handler.
                Try
                Do While Not sr.EndOfStream
                    ' This table is split on plain semicolons, so fields cannot contain one. A row
                    ' with fewer than nine fields, including a blank line (Split returns a single
                    ' empty field), raises IndexOutOfRangeException.
                    datenZeile = Split(Trim(sr.ReadLine), ";")
                    dataWizzard.StartNode = datenZeile(0)
                    ' Val reads only a leading number, so "12x" gives 12 and a non-numeric field
                    ' silently becomes 0.
                    dataWizzard.NodeID = Val(datenZeile(1))
                    dataWizzard.Hauptgruppe = datenZeile(2)
                    dataWizzard.RefTop = Val(datenZeile(3))
                    dataWizzard.RefBottom = Val(datenZeile(4))
                    dataWizzard.RefObjektTyp = datenZeile(5)
                    dataWizzard.RefObjektWert = datenZeile(6)
                    dataWizzard.IsDefaultWert = datenZeile(7)
                    dataWizzard.WertAbfragen = datenZeile(8)
                    ' The same dataWizzard variable is reused for every row, with all nine fields
                    ' assigned before each Add, so no value from the previous row carries over
                    ' into these fields.
                    dataWizzardList.Add(dataWizzard)
                Loop
                sr.Dispose()
                fs.Dispose()

                ' Condition rows need at least three plain semicolon-separated fields: node id,
                ' object id and condition text.
                fs = New FileStream(pfadBGRObjektBedingungen, FileMode.Open, FileAccess.Read)
                sr = New StreamReader(fs, System.Text.Encoding.Default)
                dataWizzardBedList = New List(Of BGRObjektBedingungen)
                Do While Not sr.EndOfStream
                    datenZeile = Split(Trim(sr.ReadLine), ";")
                    dataWizzardBed.NodeID = Val(datenZeile(0))
                    dataWizzardBed.ObjektID = Val(datenZeile(1))
                    dataWizzardBed.Bedingung = datenZeile(2)
                    dataWizzardBedList.Add(dataWizzardBed)
                Loop
                sr.Dispose()
                fs.Dispose()

                fs = New FileStream(pfadBGRMatBedingungen, FileMode.Open, FileAccess.Read)
                sr = New StreamReader(fs, System.Text.Encoding.Default)
                dataWizzardMatBedList = New List(Of BGRMatBedingungen)
                Do While Not sr.EndOfStream
                    ' These rows are quoted CSV. Quote-comma-quote becomes a semicolon and the
                    ' remaining quotes are dropped, so "12","34","a b" becomes 12;34;a b with
                    ' three fields. A semicolon inside a quoted value would still split that
                    ' field.
                    datenZeile = Split(Replace(Replace(Trim(sr.ReadLine), Chr(34) + "," + Chr(34), ";"), Chr(34), ""), ";")
                    dataWizzardMatBed.NodeID = Val(datenZeile(0))
                    dataWizzardMatBed.ObjektID = Val(datenZeile(1))
                    dataWizzardMatBed.Bedingung = datenZeile(2)
                    dataWizzardMatBedList.Add(dataWizzardMatBed)
                Loop
                sr.Dispose()
                fs.Dispose()

                fs = New FileStream(pfadBGRMatReferenzen, FileMode.Open, FileAccess.Read)
                sr = New StreamReader(fs, System.Text.Encoding.Default)
                dataWizzardMatRefList = New List(Of BGRObjektMatReferenz)
                Do While Not sr.EndOfStream
                    datenZeile = Split(Replace(Replace(Trim(sr.ReadLine), Chr(34) + "," + Chr(34), ";"), Chr(34), ""), ";")
                    ' All five reference fields are kept as strings, without Val conversion.
                    dataWizzardMatRef.objektGruppe = datenZeile(0)
                    dataWizzardMatRef.objektAnzahl = datenZeile(1)
                    dataWizzardMatRef.objektName = datenZeile(2)
                    dataWizzardMatRef.objektID = datenZeile(3)
                    dataWizzardMatRef.objektTyp = datenZeile(4)
                    dataWizzardMatRefList.Add(dataWizzardMatRef)
                Loop
                sr.Dispose()
                fs.Dispose()

                fs = New FileStream(pfadBGRMatDatenReferenzen, FileMode.Open, FileAccess.Read)
                sr = New StreamReader(fs, System.Text.Encoding.Default)
                dataWizzardMatDatenList = New List(Of BGRObjektMatDaten)
                Do While Not sr.EndOfStream
                    datenZeile = Split(Replace(Replace(Trim(sr.ReadLine), Chr(34) + "," + Chr(34), ";"), Chr(34), ""), ";")
                    ' Only four columns are used and they are taken out of order: id from field
                    ' 15, name from 2, text from 3 and price from 5. Each row therefore needs at
                    ' least 16 fields.
                    dataWizzardMatDaten.matID = datenZeile(15)
                    dataWizzardMatDaten.matName = datenZeile(2)
                    dataWizzardMatDaten.matPreis = datenZeile(5)
                    dataWizzardMatDaten.matText = datenZeile(3)
                    dataWizzardMatDatenList.Add(dataWizzardMatDaten)
                Loop
                sr.Dispose()
                fs.Dispose()

                fs = New FileStream(pfadBGRMatBearbeitungen, FileMode.Open, FileAccess.Read)
                sr = New StreamReader(fs, System.Text.Encoding.Default)
                dataWizzardBearbeitungenList = New List(Of BGRObjektBearbeitungen)
                Do While Not sr.EndOfStream
                    datenZeile = Split(Replace(Replace(Trim(sr.ReadLine), Chr(34) + "," + Chr(34), ";"), Chr(34), ""), ";")
                    ' Field 2 is skipped and field 10 is the last one read, so each row needs at
                    ' least 11 fields.
                    dataWizzardBearbeitung.bearbName = datenZeile(0)
                    dataWizzardBearbeitung.bearbText = datenZeile(1)
                    dataWizzardBearbeitung.bearbReferenz = datenZeile(3)
                    dataWizzardBearbeitung.bearbRichtung = datenZeile(4)
                    dataWizzardBearbeitung.bearbTiefe = datenZeile(5)
                    dataWizzardBearbeitung.bearbDurchmesser = datenZeile(6)
                    dataWizzardBearbeitung.bearbDistX = datenZeile(7)
                    dataWizzardBearbeitung.bearbDistY = datenZeile(8)
                    dataWizzardBearbeitung.bearbDistZ = datenZeile(9)
                    dataWizzardBearbeitung.bearbMirror = datenZeile(10)
                    dataWizzardBearbeitungenList.Add(dataWizzardBearbeitung)
                Loop
                Finally
                sr.Dispose()
                fs.Dispose()
                End Try

                ' ComboBoxEx1 gets three fixed entries, led by an empty one so the box can show no
                ' choice.
                ComboBoxEx1.Visible = True
                ComboBoxEx1.Items.Clear()
                ComboBoxEx1.Items.Add("")
                ComboBoxEx1.Items.Add("Zargen")
                ComboBoxEx1.Items.Add("Holzschubkasten")

                ' Combo boxes 2 to 10 are hidden, and this branch adds no items to them.
                ComboBoxEx2.Visible = False
                ComboBoxEx3.Visible = False
                ComboBoxEx4.Visible = False
                ComboBoxEx5.Visible = False
                ComboBoxEx6.Visible = False
                ComboBoxEx7.Visible = False
                ComboBoxEx8.Visible = False
                ComboBoxEx9.Visible = False
                ComboBoxEx10.Visible = False

                ' ComboBoxEx11 gets the same three entries in both cases, so code reading its
                ' items works even when customerView hides it.
                If customerView = True Then
                    ComboBoxEx11.Visible = True
                    ComboBoxEx11.Items.Clear()
                    ComboBoxEx11.Items.Add("")
                    ComboBoxEx11.Items.Add("Zargen")
                    ComboBoxEx11.Items.Add("Holzschubkasten")
                Else
                    ComboBoxEx11.Visible = False
                    ComboBoxEx11.Items.Clear()
                    ComboBoxEx11.Items.Add("")
                    ComboBoxEx11.Items.Add("Zargen")
                    ComboBoxEx11.Items.Add("Holzschubkasten")
                End If
                ComboBoxEx12.Visible = False
                ComboBoxEx13.Visible = False
                ComboBoxEx14.Visible = False
                ComboBoxEx15.Visible = False
                ComboBoxEx16.Visible = False
                ComboBoxEx17.Visible = False
                ComboBoxEx18.Visible = False
                ComboBoxEx19.Visible = False
                ComboBoxEx20.Visible = False

                ' With an offset of 0, the Top assignments leave combo boxes 12 to 20 in place; a
                ' positive value would move each of them up by that many pixels.
                Dim verschiebung As Integer = 0

                ComboBoxEx12.Top = ComboBoxEx12.Top - verschiebung
                ComboBoxEx13.Top = ComboBoxEx13.Top - verschiebung
                ComboBoxEx14.Top = ComboBoxEx14.Top - verschiebung
                ComboBoxEx15.Top = ComboBoxEx15.Top - verschiebung
                ComboBoxEx16.Top = ComboBoxEx16.Top - verschiebung
                ComboBoxEx17.Top = ComboBoxEx17.Top - verschiebung
                ComboBoxEx18.Top = ComboBoxEx18.Top - verschiebung
                ComboBoxEx19.Top = ComboBoxEx19.Top - verschiebung
                ComboBoxEx20.Top = ComboBoxEx20.Top - verschiebung

                ' Sorted orders items as text, so numeric strings sort by character: "100" comes
                ' before "20".
                ComboBoxEx12.Sorted = True
                ComboBoxEx13.Sorted = True
                ComboBoxEx14.Sorted = True
                ComboBoxEx15.Sorted = True
                ComboBoxEx16.Sorted = True
                ComboBoxEx17.Sorted = True
                ComboBoxEx18.Sorted = True
                ComboBoxEx19.Sorted = True
                ComboBoxEx20.Sorted = True

                ' Each label copies its combo box's visibility; all nine boxes were just hidden,
                ' so all nine labels end hidden.
                LabelX2.Visible = ComboBoxEx2.Visible
                LabelX3.Visible = ComboBoxEx3.Visible
                LabelX4.Visible = ComboBoxEx4.Visible
                LabelX5.Visible = ComboBoxEx5.Visible
                LabelX6.Visible = ComboBoxEx6.Visible
                LabelX7.Visible = ComboBoxEx7.Visible
                LabelX8.Visible = ComboBoxEx8.Visible
                LabelX9.Visible = ComboBoxEx9.Visible
                LabelX10.Visible = ComboBoxEx10.Visible

                ' Every selection id is reset to -1 on each load, so no id survives from a
                ' previous opening of the form.
                idZargensystem = -1
                idSystemhöhe = -1
                idNennlaenge = -1
                idFarbe = -1
                idAnwendung = -1
                idBelastbarkeit = -1
                idOeffnung = -1


                ' CheckBox1 is checked only when useCase is 2.
                If useCase = 2 Then
                    CheckBox1.Checked = True
                Else
                    CheckBox1.Checked = False
                End If


                ' A stored selection is restored only when the array has exactly ten entries, one
                ' for each of combo boxes 1 to 10; any other length is ignored.
                If Not useCheckStrArray Is Nothing Then
                    If useCheckStrArray.Length = 10 Then
                        ' The first entry is written directly as text, so it appears even if it is
                        ' not one of ComboBoxEx1's items.
                        ComboBoxEx1.Text = useCheckStrArray(0)
                        ' Entries 1 to 9 are matched by number, and the first item with an equal
                        ' Val wins. A stored "450" matches an item "450 mm", because Val("450 mm")
                        ' is 450. A stored "" or non-numeric entry gives 0 and matches the first
                        ' item whose Val is 0, such as a blank entry. If no item matches, the box
                        ' text is left unchanged.
                        For Each objItem In ComboBoxEx2.Items
                            If Val(useCheckStrArray(1)) = Val(objItem) Then
                                ComboBoxEx2.Text = objItem
                                Exit For
                            End If
                        Next
                        For Each objItem In ComboBoxEx3.Items
                            If Val(useCheckStrArray(2)) = Val(objItem) Then
                                ComboBoxEx3.Text = objItem
                                Exit For
                            End If
                        Next
                        For Each objItem In ComboBoxEx4.Items
                            If Val(useCheckStrArray(3)) = Val(objItem) Then
                                ComboBoxEx4.Text = objItem
                                Exit For
                            End If
                        Next
                        For Each objItem In ComboBoxEx5.Items
                            If Val(useCheckStrArray(4)) = Val(objItem) Then
                                ComboBoxEx5.Text = objItem
                                Exit For
                            End If
                        Next
                        For Each objItem In ComboBoxEx6.Items
                            If Val(useCheckStrArray(5)) = Val(objItem) Then
                                ComboBoxEx6.Text = objItem
                                Exit For
                            End If
                        Next
                        For Each objItem In ComboBoxEx7.Items
                            If Val(useCheckStrArray(6)) = Val(objItem) Then
                                ComboBoxEx7.Text = objItem
                                Exit For
                            End If
                        Next
                        For Each objItem In ComboBoxEx8.Items
                            If Val(useCheckStrArray(7)) = Val(objItem) Then
                                ComboBoxEx8.Text = objItem
                                Exit For
                            End If
                        Next
                        For Each objItem In ComboBoxEx9.Items
                            If Val(useCheckStrArray(8)) = Val(objItem) Then
                                ComboBoxEx9.Text = objItem
                                Exit For
                            End If
                        Next
                        For Each objItem In ComboBoxEx10.Items
                            If Val(useCheckStrArray(9)) = Val(objItem) Then
                                ComboBoxEx10.Text = objItem
                                Exit For
                            End If
                        Next

                    End If
                End If

            End If
        End If


    End Sub


    ''' <summary>
    ''' Does its work only when useBGR is not 1, the case the Load handler leaves untouched.
    ''' </summary>
    Public Sub initGrid()

        If useBGR <> 1 Then

            ' The labels get the localized strings and are then blanked, so all six end empty
            ' until fillComboBox writes a parameter name into a label as it adds a value.
            LabelX1.Text = strBauart
            LabelX2.Text = strNameZargensystem
            LabelX3.Text = strBelastbarkeit
            LabelX4.Text = strFarbe
            LabelX5.Text = strOpenClose
            LabelX10.Text = strFrontbefestigung

            LabelX1.Text = ""
            LabelX2.Text = ""
            LabelX3.Text = ""
            LabelX4.Text = ""
            LabelX5.Text = ""
            LabelX10.Text = ""

            ' The grid is rebuilt with seven columns keyed n1 to n7, with header text from the
            ' localized strings.
            DataGridViewX1.Columns.Clear()
            DataGridViewX1.Columns.Add("n1", strNameZargensystem)
            DataGridViewX1.Columns.Add("n2", strSystemhoehe)
            DataGridViewX1.Columns.Add("n3", strBelastbarkeit)
            DataGridViewX1.Columns.Add("n4", strNennlänge)
            DataGridViewX1.Columns.Add("n5", strFarbe)
            DataGridViewX1.Columns.Add("n6", strOpenClose)
            DataGridViewX1.Columns.Add("n7", strFrontbefestigung)

            ' Only combo boxes 1 to 5, 7 and 10 are cleared and given a blank first entry. Boxes
            ' 6, 8 and 9 keep their existing items, and fillComboBox's duplicate check would skip
            ' any value already there.
            ComboBoxEx1.Items.Clear()
            ComboBoxEx2.Items.Clear()
            ComboBoxEx3.Items.Clear()
            ComboBoxEx4.Items.Clear()
            ComboBoxEx5.Items.Clear()
            ComboBoxEx10.Items.Clear()
            ComboBoxEx7.Items.Clear()

            ComboBoxEx1.Items.Add("")
            ComboBoxEx2.Items.Add("")
            ComboBoxEx3.Items.Add("")
            ComboBoxEx4.Items.Add("")
            ComboBoxEx5.Items.Add("")
            ComboBoxEx10.Items.Add("")
            ComboBoxEx7.Items.Add("")

            ' Only the first combo box is filled here, from position 0 of the "$" parameters,
            ' before selectList and then fillGrid run.
            Call fillComboBox(0)
            Call selectList()
            Call fillGrid()

        End If

    End Sub

    ''' <summary>
    ''' Collects the distinct values of the "$" parameter at position comboID from every drawer's
    ''' wizard string into combo box comboID+1. comboID is meaningful from 0 to 9; any other value
    ''' adds nothing but still rebuilds wizzardStrings.
    ''' </summary>
    Private Sub fillComboBox(ByVal comboID As Integer)


        ' wizzardStrings is rebuilt on every call, with one entry per drawer in list order.
        wizzardStrings = New List(Of String)
        ' dataAuszug falls back to cabCNCDrawersList only when it is not set, and once set it is
        ' reused on every later call.
        If dataAuszug Is Nothing Then
            dataAuszug = cabCNCDrawersList
        End If

        For Each drawerList As cncDrawers In dataAuszug
            wizzardStrings.Add(drawerList.drawerWizzardString)

            wizzardArray = Split(drawerList.drawerWizzardString, ";")

            Dim pCnt As Integer = 0
            ' The loop runs one past the last index, and the guard below skips that extra pass, so
            ' each token is visited exactly once.
            For i As Integer = 0 To wizzardArray.Length

                If i < wizzardArray.Length Then
                    ' Only tokens starting with "$" count as parameters; other tokens are skipped
                    ' and do not advance pCnt.
                    If wizzardArray(i).StartsWith("$") Then

                        ' A token without "=" makes seperatorPara(1) raise
                        ' IndexOutOfRangeException. Example with comboID 1 and "x;$A=10;$B=20":
                        ' "x" is skipped, "$A=10" is position 0, and "$B=20" is position 1. So
                        ' ComboBoxEx2 gets item "20", text "$B..." and label "$B".
                        Dim seperatorPara As String() = Split(wizzardArray(i), "=")
                        If pCnt = comboID Then
                            If comboID = 0 Then
                                ' Contains compares strings by value, so a value shared by several
                                ' drawers is added once. ComboBoxEx1 gets only the item and its
                                ' label; its text and visibility stay unchanged.
                                If Not ComboBoxEx1.Items.Contains(seperatorPara(1)) Then
                                    ComboBoxEx1.Items.Add(seperatorPara(1))
                                    LabelX1.Text = seperatorPara(0)
                                End If

                            ElseIf comboID = 1 Then
                                If Not ComboBoxEx2.Items.Contains(seperatorPara(1)) Then
                                    ComboBoxEx2.Items.Add(seperatorPara(1))
                                    ' The box text shows the parameter name followed by "...", not
                                    ' a value, and the box is made visible once it has at least
                                    ' one value.
                                    ComboBoxEx2.Text = seperatorPara(0) + "..."
                                    ComboBoxEx2.Visible = True
                                    LabelX2.Text = seperatorPara(0)
                                End If

                            ElseIf comboID = 2 Then
                                If Not ComboBoxEx3.Items.Contains(seperatorPara(1)) Then
                                    ComboBoxEx3.Items.Add(seperatorPara(1))
                                    ComboBoxEx3.Text = seperatorPara(0) + "..."
                                    ComboBoxEx3.Visible = True
                                    LabelX3.Text = seperatorPara(0)
                                End If

                            ElseIf comboID = 3 Then
                                If Not ComboBoxEx4.Items.Contains(seperatorPara(1)) Then
                                    ComboBoxEx4.Items.Add(seperatorPara(1))
                                    ComboBoxEx4.Text = seperatorPara(0) + "..."
                                    ComboBoxEx4.Visible = True
                                    LabelX4.Text = seperatorPara(0)
                                End If

                            ElseIf comboID = 4 Then
                                If Not ComboBoxEx5.Items.Contains(seperatorPara(1)) Then
                                    ComboBoxEx5.Items.Add(seperatorPara(1))
                                    ComboBoxEx5.Text = seperatorPara(0) + "..."
                                    ComboBoxEx5.Visible = True
                                    LabelX5.Text = seperatorPara(0)
                                End If

                            ElseIf comboID = 5 Then
                                If Not ComboBoxEx6.Items.Contains(seperatorPara(1)) Then
                                    ComboBoxEx6.Items.Add(seperatorPara(1))
                                    ComboBoxEx6.Text = seperatorPara(0) + "..."
                                    ComboBoxEx6.Visible = True
                                    LabelX6.Text = seperatorPara(0)
                                End If

                            ElseIf comboID = 6 Then
                                If Not ComboBoxEx7.Items.Contains(seperatorPara(1)) Then
                                    ComboBoxEx7.Items.Add(seperatorPara(1))
                                    ComboBoxEx7.Text = seperatorPara(0) + "..."
                                    ComboBoxEx7.Visible = True
                                    LabelX7.Text = seperatorPara(0)
                                End If

                            ElseIf comboID = 7 Then
                                If Not ComboBoxEx8.Items.Contains(seperatorPara(1)) Then
                                    ComboBoxEx8.Items.Add(seperatorPara(1))
                                    ComboBoxEx8.Text = seperatorPara(0) + "..."
                                    ComboBoxEx8.Visible = True
                                    LabelX8.Text = seperatorPara(0)
                                End If

                            ElseIf comboID = 8 Then
                                If Not ComboBoxEx9.Items.Contains(seperatorPara(1)) Then
                                    ComboBoxEx9.Items.Add(seperatorPara(1))
                                    ComboBoxEx9.Text = seperatorPara(0) + "..."
                                    ComboBoxEx9.Visible = True
                                    LabelX9.Text = seperatorPara(0)
                                End If

                            ElseIf comboID = 9 Then
                                If Not ComboBoxEx10.Items.Contains(seperatorPara(1)) Then
                                    ComboBoxEx10.Items.Add(seperatorPara(1))
                                    ComboBoxEx10.Text = seperatorPara(0) + "..."
                                    ComboBoxEx10.Visible = True
                                    LabelX10.Text = seperatorPara(0)
                                End If

                            End If

                        End If

                        ' pCnt advances after every "$" token, matched or not, and the loop keeps
                        ' scanning the remaining tokens after the position has passed comboID.
                        pCnt = pCnt + 1
                    End If
                End If
            Next
        Next
    End Sub


End Class
