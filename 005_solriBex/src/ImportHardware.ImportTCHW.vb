' Loads hardware records into DataGridView1 so the user can tick which rows to import, either from
' a JSON file read into a DataModel or from a semicolon-separated text file in the program folder.
' Each JSON import method replaces DataNew with the file's contents and rebuilds the grid with an
' "Import" checkbox column plus Family, Name and Zusatz columns. It then adds one unticked row per
' item of a single list and calls checkboxVisible with an id that shows and ticks the matching
' option box. The text import calls checkboxVisible(99) first, so Label1 ends at "1", while every
' JSON path leaves it at "0". Rows follow list order, except drawers, which are sorted by family
' name first.
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Newtonsoft.Json

Partial Public Class ImportHardware
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds "0" after a single-kind import and "1" after the fallback branch of checkboxVisible,
    ''' so its text tells which way the grid was last filled.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' Shows exactly one option box for ids 1 to 10, and shows CheckBox2 only for id 2. Any other
    ''' id, such as the 99 passed by importBeschlagTXT, shows the first three boxes instead.
    ''' </summary>
    Private Sub checkboxVisible(idIN As Integer)
        ' These states are read before the boxes are hidden and unticked so that the fallback
        ' branch can put them back. Ids 1 to 10 leave only their own box ticked.
        Dim minSW As Boolean = CheckBoxX1.Checked
        Dim maxSW As Boolean = CheckBoxX2.Checked
        Dim besSW As Boolean = CheckBoxX3.Checked

        ' Reset before the branch so that only the fallback branch ends with "1".
        Label1.Text = "0"
        CheckBoxX1.Visible = False
        CheckBoxX2.Visible = False
        CheckBoxX3.Visible = False
        CheckBoxX4.Visible = False
        CheckBoxX5.Visible = False
        CheckBoxX6.Visible = False
        CheckBoxX7.Visible = False
        CheckBoxX8.Visible = False
        CheckBoxX9.Visible = False
        CheckBoxX10.Visible = False
        ' CheckBox2 is hidden but left out of the untick loop below, so its Checked value survives
        ' from one call to the next.
        CheckBox2.Visible = False
        ' Must run after the three reads above, or the fallback branch would always restore False.
        For Each box In {CheckBoxX1, CheckBoxX2, CheckBoxX3, CheckBoxX4, CheckBoxX5, CheckBoxX6, CheckBoxX7, CheckBoxX8, CheckBoxX9, CheckBoxX10} : box.Checked = False : Next
        If idIN = 1 Then
            CheckBoxX1.Visible = True
            CheckBoxX1.Checked = True
        ElseIf idIN = 2 Then
            CheckBoxX2.Visible = True
            CheckBoxX2.Checked = True
            ' Only the drawer import reaches this branch, so CheckBox2 is shown for drawers alone,
            ' and with whatever tick it had before.
            CheckBox2.Visible = True
        ElseIf idIN = 3 Then
            CheckBoxX3.Visible = True
            CheckBoxX3.Checked = True
        ElseIf idIN = 4 Then
            CheckBoxX4.Visible = True
            CheckBoxX4.Checked = True
        ElseIf idIN = 5 Then
            CheckBoxX5.Visible = True
            CheckBoxX5.Checked = True
        ElseIf idIN = 6 Then
            CheckBoxX6.Visible = True
            CheckBoxX6.Checked = True
        ElseIf idIN = 7 Then
            CheckBoxX7.Visible = True
            CheckBoxX7.Checked = True
        ElseIf idIN = 8 Then
            CheckBoxX8.Visible = True
            CheckBoxX8.Checked = True
        ElseIf idIN = 9 Then
            CheckBoxX9.Visible = True
            CheckBoxX9.Checked = True
        ElseIf idIN = 10 Then
            CheckBoxX10.Visible = True
            CheckBoxX10.Checked = True
        Else
            ' Example: if boxes 1 and 3 were ticked before a call with 99, both come back visible
            ' and ticked, box 2 comes back visible and unticked, and boxes 4 to 10 stay hidden.
            CheckBoxX1.Visible = True
            CheckBoxX2.Visible = True
            CheckBoxX3.Visible = True
            CheckBoxX1.Checked = minSW
            CheckBoxX2.Checked = maxSW
            CheckBoxX3.Checked = besSW
            Label1.Text = "1"
        End If
    End Sub

#Region "IMPORT"

    ''' <summary>
    ''' An empty path or a missing file returns without touching the grid or DataNew. So does a file
    ''' whose JSON deserializes to Nothing, such as a bare null. Malformed JSON makes JsonConvert
    ''' throw, and this method does not catch it.
    ''' </summary>
    Public Sub ImportHinges_TCHW(ByVal filePath As String)
        If filePath <> "" AndAlso File.Exists(filePath) Then
            Dim jsonText As String = File.ReadAllText(filePath)
            Dim DataSave As DataModel = JsonConvert.DeserializeObject(Of DataModel)(jsonText)

            If DataSave IsNot Nothing Then
                ' The whole model replaces DataNew, so every list in the file, not only the hinge
                ' list, becomes the current data.
                DataNew = DataSave

                ' Both rows and columns are rebuilt, so a grid left with the 198 Wert columns from
                ' importBeschlagTXT drops back to four columns.
                DataGridView1.Rows.Clear()
                DataGridView1.Columns.Clear()
                Dim column As New DataGridViewCheckBoxColumn()
                ' The column object is added first and named afterwards; because the grid holds
                ' that same object, the header and name still apply.
                DataGridView1.Columns.Add(column)
                column.HeaderText = "Import"
                column.Name = "Import"
                DataGridView1.Columns.Add("Family", useLanguage.textFamilie)
                DataGridView1.Columns.Add("Name", useLanguage.textName)
                DataGridView1.Columns.Add("Zusatz", useLanguage.textZusatz)

                ' If the file has no hinge list, cabHingesListDM is Nothing and For Each throws
                ' here.
                For Each itm In DataNew.cabHingesListDM
                    ' Values fill columns in order: the False goes into the Import checkbox, and
                    ' the hinge type lands in Zusatz. Row order matches list order.
                    DataGridView1.Rows.Add(False, itm.hingeFamilyName, itm.hingeName, itm.hingeType)
                Next

                checkboxVisible(1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the hinge import, except that rows are sorted and id 2 also shows CheckBox2.
    ''' </summary>
    Public Sub ImportDrawers_TCHW(ByVal filePath As String)
        If filePath <> "" AndAlso File.Exists(filePath) Then
            Dim jsonText As String = File.ReadAllText(filePath)
            Dim DataSave As DataModel = JsonConvert.DeserializeObject(Of DataModel)(jsonText)

            If DataSave IsNot Nothing Then
                DataNew = DataSave

                DataGridView1.Rows.Clear()
                DataGridView1.Columns.Clear()
                Dim column As New DataGridViewCheckBoxColumn()
                DataGridView1.Columns.Add(column)
                column.HeaderText = "Import"
                column.Name = "Import"
                DataGridView1.Columns.Add("Family", useLanguage.textFamilie)
                DataGridView1.Columns.Add("Name", useLanguage.textName)
                DataGridView1.Columns.Add("Zusatz", useLanguage.textZusatz)

                ' sortieren der Schubladen
                Dim DrawerList As List(Of cncDrawers) = DataNew.cabDrawersListDM
                'Liste neu sortieren
                Dim sortedList As List(Of cncDrawers) = DrawerList.OrderBy(Function(s) s.drawerFamilyName).ToList()  'nach Familie zunächst ordnen
                ' Because rows follow the sorted order, a row's index no longer matches the item's
                ' index in DataNew.cabDrawersListDM. OrderBy is stable: families B, A, B become A,
                ' B, B, and the two B drawers keep their file order.
                For Each itm In sortedList
                    DataGridView1.Rows.Add(False, itm.drawerFamilyName, itm.drawerName, itm.drawerType)
                Next

                checkboxVisible(2)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow for plinth legs; the leg height is shown in the Zusatz column.
    ''' </summary>
    Public Sub ImportPlinthLegs_TCHW(ByVal filePath As String)
        If filePath <> "" AndAlso File.Exists(filePath) Then
            Dim jsonText As String = File.ReadAllText(filePath)
            Dim DataSave As DataModel = JsonConvert.DeserializeObject(Of DataModel)(jsonText)

            If DataSave IsNot Nothing Then
                DataNew = DataSave

                DataGridView1.Rows.Clear()
                DataGridView1.Columns.Clear()
                Dim column As New DataGridViewCheckBoxColumn()
                DataGridView1.Columns.Add(column)
                column.HeaderText = "Import"
                column.Name = "Import"
                DataGridView1.Columns.Add("Family", useLanguage.textFamilie)
                DataGridView1.Columns.Add("Name", useLanguage.textName)
                DataGridView1.Columns.Add("Zusatz", useLanguage.textZusatz)

                For Each itm In DataNew.cabPlinthLegListDM
                    DataGridView1.Rows.Add(False, itm.legFamilyName, itm.legName, itm.legHeight)
                Next

                checkboxVisible(3)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A cover has no family field, so its name fills both the Family and Name columns, and its
    ''' minimum height goes to Zusatz.
    ''' </summary>
    Public Sub ImportCovers_TCHW(ByVal filePath As String)
        If filePath <> "" AndAlso File.Exists(filePath) Then
            Dim jsonText As String = File.ReadAllText(filePath)
            Dim DataSave As DataModel = JsonConvert.DeserializeObject(Of DataModel)(jsonText)

            If DataSave IsNot Nothing Then
                DataNew = DataSave

                DataGridView1.Rows.Clear()
                DataGridView1.Columns.Clear()
                Dim column As New DataGridViewCheckBoxColumn()
                DataGridView1.Columns.Add(column)
                column.HeaderText = "Import"
                column.Name = "Import"
                DataGridView1.Columns.Add("Family", useLanguage.textFamilie)
                DataGridView1.Columns.Add("Name", useLanguage.textName)
                DataGridView1.Columns.Add("Zusatz", useLanguage.textZusatz)

                For Each itm In DataNew.cabCoverListDM
                    DataGridView1.Rows.Add(False, itm.coverName, itm.coverName, itm.coverMinHeight)
                Next

                checkboxVisible(4)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lids also repeat their name in Family and Name; Zusatz shows the name of the hinge the lid
    ''' uses.
    ''' </summary>
    Public Sub ImportLid_TCHW(ByVal filePath As String)
        If filePath <> "" AndAlso File.Exists(filePath) Then
            Dim jsonText As String = File.ReadAllText(filePath)
            Dim DataSave As DataModel = JsonConvert.DeserializeObject(Of DataModel)(jsonText)

            If DataSave IsNot Nothing Then
                DataNew = DataSave

                DataGridView1.Rows.Clear()
                DataGridView1.Columns.Clear()
                Dim column As New DataGridViewCheckBoxColumn()
                DataGridView1.Columns.Add(column)
                column.HeaderText = "Import"
                column.Name = "Import"
                DataGridView1.Columns.Add("Family", useLanguage.textFamilie)
                DataGridView1.Columns.Add("Name", useLanguage.textName)
                DataGridView1.Columns.Add("Zusatz", useLanguage.textZusatz)

                For Each itm In DataNew.cabLidListDM
                    DataGridView1.Rows.Add(False, itm.lidName, itm.lidName, itm.lidHingeName)
                Next

                checkboxVisible(5)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Connectors are read from cabPatternListDM and shown with option box 6.
    ''' </summary>
    Public Sub ImportConnector_TCHW(ByVal filePath As String)
        If filePath <> "" AndAlso File.Exists(filePath) Then
            Dim jsonText As String = File.ReadAllText(filePath)
            Dim DataSave As DataModel = JsonConvert.DeserializeObject(Of DataModel)(jsonText)

            If DataSave IsNot Nothing Then
                DataNew = DataSave

                DataGridView1.Rows.Clear()
                DataGridView1.Columns.Clear()
                Dim column As New DataGridViewCheckBoxColumn()
                DataGridView1.Columns.Add(column)
                column.HeaderText = "Import"
                column.Name = "Import"
                DataGridView1.Columns.Add("Family", useLanguage.textFamilie)
                DataGridView1.Columns.Add("Name", useLanguage.textName)
                DataGridView1.Columns.Add("Zusatz", useLanguage.textZusatz)

                For Each itm In DataNew.cabPatternListDM
                    DataGridView1.Rows.Add(False, itm.patternName, itm.patternName, itm.patternType)
                Next

                checkboxVisible(6)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cloth rails use option box 10, and the side distance is shown in Zusatz.
    ''' </summary>
    Public Sub ImportClothRail_TCHW(ByVal filePath As String)
        If filePath <> "" AndAlso File.Exists(filePath) Then
            Dim jsonText As String = File.ReadAllText(filePath)
            Dim DataSave As DataModel = JsonConvert.DeserializeObject(Of DataModel)(jsonText)

            If DataSave IsNot Nothing Then
                DataNew = DataSave

                DataGridView1.Rows.Clear()
                DataGridView1.Columns.Clear()
                Dim column As New DataGridViewCheckBoxColumn()
                DataGridView1.Columns.Add(column)
                column.HeaderText = "Import"
                column.Name = "Import"
                DataGridView1.Columns.Add("Family", useLanguage.textFamilie)
                DataGridView1.Columns.Add("Name", useLanguage.textName)
                DataGridView1.Columns.Add("Zusatz", useLanguage.textZusatz)

                For Each itm In DataNew.cabClothRailListDM
                    DataGridView1.Rows.Add(False, itm.clothRailName, itm.clothRailName, itm.clothRailDistSide)
                Next

                checkboxVisible(10)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Free patterns use option box 8; the name fills Family and Name, and the type fills Zusatz.
    ''' </summary>
    Public Sub ImportFreePattern_TCHW(ByVal filePath As String)
        If filePath <> "" AndAlso File.Exists(filePath) Then
            Dim jsonText As String = File.ReadAllText(filePath)
            Dim DataSave As DataModel = JsonConvert.DeserializeObject(Of DataModel)(jsonText)

            If DataSave IsNot Nothing Then
                DataNew = DataSave

                DataGridView1.Rows.Clear()
                DataGridView1.Columns.Clear()
                Dim column As New DataGridViewCheckBoxColumn()
                DataGridView1.Columns.Add(column)
                column.HeaderText = "Import"
                column.Name = "Import"
                DataGridView1.Columns.Add("Family", useLanguage.textFamilie)
                DataGridView1.Columns.Add("Name", useLanguage.textName)
                DataGridView1.Columns.Add("Zusatz", useLanguage.textZusatz)

                For Each itm In DataNew.cabFreePatternListDM
                    DataGridView1.Rows.Add(False, itm.freePatternName, itm.freePatternName, itm.freePatternType)
                Next

                checkboxVisible(8)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sliding doors use option box 9; the name is repeated and the type goes to Zusatz.
    ''' </summary>
    Public Sub ImportSlidingDoor_TCHW(ByVal filePath As String)
        If filePath <> "" AndAlso File.Exists(filePath) Then
            Dim jsonText As String = File.ReadAllText(filePath)
            Dim DataSave As DataModel = JsonConvert.DeserializeObject(Of DataModel)(jsonText)

            If DataSave IsNot Nothing Then
                DataNew = DataSave

                DataGridView1.Rows.Clear()
                DataGridView1.Columns.Clear()
                Dim column As New DataGridViewCheckBoxColumn()
                DataGridView1.Columns.Add(column)
                column.HeaderText = "Import"
                column.Name = "Import"
                DataGridView1.Columns.Add("Family", useLanguage.textFamilie)
                DataGridView1.Columns.Add("Name", useLanguage.textName)
                DataGridView1.Columns.Add("Zusatz", useLanguage.textZusatz)

                For Each itm In DataNew.cabSlidingDoorsListDM
                    DataGridView1.Rows.Add(False, itm.slidingDoorName, itm.slidingDoorName, itm.slidingDoorType)
                Next

                checkboxVisible(9)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Reads beschlag.txt from the startup folder using the system default encoding. Each line is
    ''' split on ";" and kept only if its first field starts with inFilter. Only "T", "AZ" and "BF"
    ''' add rows; any other filter leaves the rebuilt grid empty.
    ''' </summary>
    Public Sub importBeschlagTXT(ByVal inFilter As String, ByVal inFilter2 As String)
        ' Runs before the file is opened, so the option boxes and Label1 change even if opening
        ' the file then throws.
        checkboxVisible(99)

        ' The reader is created before the grid is cleared, so a missing file throws
        ' FileNotFoundException while the old rows are still in place.
        Dim FileM As New StreamReader(Application.StartupPath & "\" & "beschlag.txt", System.Text.Encoding.Default)
        DataGridView1.Rows.Clear()
        DataGridView1.Columns.Clear()

        Dim column2 As New DataGridViewCheckBoxColumn()
        DataGridView1.Columns.Add(column2)
        column2.HeaderText = "Import"
        column2.Name = "Import"
        DataGridView1.Columns.Add("Family", useLanguage.textFamilie)
        DataGridView1.Columns.Add("Name", useLanguage.textName)
        DataGridView1.Columns.Add("Zusatz", useLanguage.textZusatz)

        Dim index As Integer = 3
        ' Adds Wert1 to Wert198: index 3 gives "Wert1" and index 200 gives "Wert198". These sit at
        ' cells 4 to 201, so a line may have at most 198 fields.
        For index = 3 To 200
            DataGridView1.Columns.Add("Wert" & index - 2, "Wert" & index - 2)
        Next
        Dim zeileT As String
        Dim columnsT() As String

        Do While FileM.EndOfStream = False
            ' Trim strips spaces at both ends before splitting. An empty line gives a single empty
            ' field, which matches only an empty inFilter.
            zeileT = Trim(FileM.ReadLine)
            columnsT = Split(zeileT, ";")

            If (columnsT(0).StartsWith(inFilter)) Then
                If (inFilter = "T") Then
                    ' Name is field 0 from its third character on, and Zusatz is its first two
                    ' characters. Example: "T1Blum" gives Name "Blum" and Zusatz "T1", with Family
                    ' left empty.
                    DataGridView1.Rows.Add(False, "", Mid(columnsT(0), 3), Mid(columnsT(0), 1, 2))
                    ' Every field, including field 0 with its prefix, is copied into the Wert
                    ' columns, so Wert1 holds the raw first field.
                    For i As Integer = 0 To columnsT.Length - 1
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(i + 4).Value = columnsT(i)
                    Next
                ElseIf (inFilter = "AZ") Then
                    ' Family is field 0 without its two-letter prefix, Name is the last field and
                    ' Zusatz is field 1, so the line needs at least two fields. Example:
                    ' "AZHinge;Std;X" gives Family "Hinge", Name "X" and Zusatz "Std".
                    DataGridView1.Rows.Add(False, Mid(columnsT(0), 3), columnsT(columnsT.Length - 1), columnsT(1))
                    ' An empty last field would leave Name blank, so Name takes the Zusatz value
                    ' instead: "AZHinge;Std;" shows Name "Std".
                    If DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = "" Then DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value
                    For i As Integer = 0 To columnsT.Length - 1
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(i + 4).Value = columnsT(i)
                    Next
                ElseIf (inFilter = "BF" And columnsT.Length > 3 And inFilter2 <> "" AndAlso zeileT.Contains(inFilter2)) Then
                    DataGridView1.Rows.Add(False, "", Mid(columnsT(0), 3), "")
                    For i As Integer = 0 To columnsT.Length - 1
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(i + 4).Value = columnsT(i)
                    Next
                End If
            End If
        Loop
        ' Releases the file once the last line has been read.
        FileM.Close()
        FileM = Nothing
    End Sub


End Class
