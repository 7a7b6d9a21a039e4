''' <summary>
''' Acts as a price editor over shared global lists. Each category radio button rebuilds the
''' three-column grid (name, description, price) from one list or a filtered part of it. ButtonX1
''' writes the price column back, by row position for most categories and by name for panels and
''' edges, then saves and reloads hardware and material. Row order in a filled grid must match the
''' order the save branch walks, or prices land on the wrong items.
''' </summary>
Public Class Estimating
    ''' <summary>
    ''' Runs on every CheckedChanged of the cost-centre radio button, not only when it becomes
    ''' checked, and hands off to the shared builder so that CheckBox1 can rebuild the same view.
    ''' </summary>
    Private Sub CheckBoxX1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX1.CheckedChanged

        doCheckboxX1_CheckedChanged()

    End Sub
    ''' <summary>
    ''' Builds the cost-centre grid from cabPricingList. CheckBox1 switches between two views of the
    ''' same list: checked shows every entry except indices 16 and 17; unchecked shows only 16 and
    ''' 17. ButtonX1_Click relies on exactly this row layout to map rows back to list indices.
    ''' </summary>
    Private Sub doCheckboxX1_CheckedChanged()
        Dim row(2) As String
        ' Columns are dropped and re-added on every rebuild, because each category shares the one
        ' grid and earlier views may have left other columns behind.
        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(2, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable


        ' Names and descriptions of the first sixteen entries are refreshed from the current calc
        ' texts on every display, so a non-empty list must hold at least 16 entries or indexing
        ' fails here.
        If cabPricingList.Count > 0 Then
            cabPricingList(0).priceName = calcTeil
            cabPricingList(0).priceDescription = calcTeilText
            cabPricingList(1).priceName = calcSetupNut
            cabPricingList(1).priceDescription = calcSetupNutText
            cabPricingList(2).priceName = calcWinkelzuschnitt
            cabPricingList(2).priceDescription = calcWinkelzuschnittText
            cabPricingList(3).priceName = calcMittelseite
            cabPricingList(3).priceDescription = calcMittelseiteText
            cabPricingList(4).priceName = calcSchraegTeilMKante
            cabPricingList(4).priceDescription = calcSchraegTeilMKanteText
            cabPricingList(5).priceName = calcSchraegTeilOKante
            cabPricingList(5).priceDescription = calcSchraegTeilOKanteText
            cabPricingList(6).priceName = calcSetupKante
            cabPricingList(6).priceDescription = calcSetupKanteText
            cabPricingList(7).priceName = calcLochLR
            cabPricingList(7).priceDescription = calcLochLRText
            cabPricingList(8).priceName = calcLoch
            cabPricingList(8).priceDescription = calcLochText
            cabPricingList(9).priceName = calcNutPM
            cabPricingList(9).priceDescription = calcNutPMText
            cabPricingList(10).priceName = calcFormatPM
            cabPricingList(10).priceDescription = calcFormatPMText
            cabPricingList(11).priceName = calcKantePM
            cabPricingList(11).priceDescription = calcKantePMText
            cabPricingList(12).priceName = calcZeitProzent
            cabPricingList(12).priceDescription = calcZeitProzentText
            cabPricingList(13).priceName = calcGemeinProzent
            cabPricingList(13).priceDescription = calcGemeinProzentPMText
            cabPricingList(14).priceName = calcGewinnProzent
            cabPricingList(14).priceDescription = calcGewinnProzentText
            cabPricingList(15).priceName = calcClamex
            cabPricingList(15).priceDescription = calcClamexPMText
            ' Entries 16 and 17 exist only after Estimating_Load has added them, so their texts
            ' are refreshed only when the list is long enough.
            If cabPricingList.Count > 17 Then
                cabPricingList(16).priceName = useLanguage.calcAufschlagProzentlanguage
                cabPricingList(16).priceDescription = useLanguage.calcAufschlagProzentTextlanguage
                ' The currency text from TextBoxX1 is appended to both the name and the
                ' description of this entry, so the label follows the currency typed before the
                ' grid was last built.
                cabPricingList(17).priceName = useLanguage.calcAufschlagEurolanguage + TextBoxX1.Text
                cabPricingList(17).priceDescription = useLanguage.calcAufschlagEuroTextlanguage + TextBoxX1.Text
            End If

        End If

        DataGridView1.Rows.Clear()
        ' Example with 23 entries and CheckBox1 checked: i runs 0 to 15, jumps from 16 to 18, then
        ' runs 18 to 22, giving 21 rows. With 18 entries the jump is skipped because Count is not
        ' above 18, and 16 and 17 are filtered out by the test below.
        For i As Integer = 0 To cabPricingList.Count - 1
            ' Assigning the loop variable moves the For loop forward, skipping indices 16 and 17
            ' in one step when later entries exist.
            If CheckBox1.Checked And i = 16 And cabPricingList.Count > 18 Then
                i = 18
            End If
            row(0) = cabPricingList(i).priceName
            row(1) = cabPricingList(i).priceDescription
            ' Val reads only a period as the decimal point, so a stored "12,5" becomes 12.5.
            ' Storing the Double in a String array turns it back into text in the current culture,
            ' which is why the save path replaces commas again.
            row(2) = Val(Replace(cabPricingList(i).pricePrice, ",", "."))
            ' The two branches divide the list: CheckBox1 checked keeps everything but 16 and 17,
            ' unchecked keeps only 16 and 17. No other case adds a row.
            If CheckBox1.Checked And (i <> 16) And (i <> 17) Then
                DataGridView1.Rows.Add(row)
            ElseIf CheckBox1.Checked = False And ((i = 16) Or (i = 17)) Then
                DataGridView1.Rows.Add(row)
            End If

        Next

        ' The search box is used only by the panel and edge views, so every other view hides it.
        TextBoxX2.Visible = False

    End Sub
    ''' <summary>
    ''' Drawer view. Rows are ordered by family name, and ButtonX1_Click repeats the same OrderBy so
    ''' that row i maps back to the same drawer.
    ''' </summary>
    Private Sub CheckBoxX2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX2.CheckedChanged
        Dim row(2) As String


        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(1, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGridView1.Rows.Clear()
        ' OrderBy is a stable sort, so drawers sharing a family name keep their list order. That
        ' keeps row positions reproducible between display and save.
        Dim sortedDrawers = cabCNCDrawersList.OrderBy(Function(a) a.drawerFamilyName).ToList
        For i As Integer = 0 To sortedDrawers.Count - 1
            row(0) = sortedDrawers.Item(i).drawerName
            row(1) = sortedDrawers.Item(i).drawerFamilyName
            row(2) = Val(Replace(sortedDrawers.Item(i).drawerPrice, ",", "."))
            DataGridView1.Rows.Add(row)
        Next

        TextBoxX2.Visible = False
    End Sub

    ''' <summary>
    ''' Hinge view. Rows follow list order unchanged, and the save branch maps row i straight to
    ''' cabCNCHingesList(i).
    ''' </summary>
    Private Sub CheckBoxX3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX3.CheckedChanged

        Dim row(2) As String


        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(1, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGridView1.Rows.Clear()
        For i As Integer = 0 To cabCNCHingesList.Count - 1
            row(0) = cabCNCHingesList(i).hingeName
            row(1) = cabCNCHingesList(i).hingeFamilyName
            row(2) = Val(Replace(cabCNCHingesList(i).hingePrice, ",", "."))
            DataGridView1.Rows.Add(row)
        Next

        TextBoxX2.Visible = False
    End Sub

    ''' <summary>
    ''' Connector view. Row i maps to cabCNCPatternList(i). This is the only category whose save
    ''' branch also writes back the edited description column.
    ''' </summary>
    Private Sub CheckBoxX4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX4.CheckedChanged
        Dim row(2) As String


        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(1, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGridView1.Rows.Clear()
        For i As Integer = 0 To cabCNCPatternList.Count - 1
            row(0) = cabCNCPatternList(i).patternName
            row(1) = cabCNCPatternList(i).patternDescription
            row(2) = Val(Replace(cabCNCPatternList(i).patternPrice, ",", "."))
            DataGridView1.Rows.Add(row)
        Next

        TextBoxX2.Visible = False
    End Sub

    ''' <summary>
    ''' Sliding door view. The description column is left blank and is not read back on save.
    ''' </summary>
    Private Sub CheckBoxX5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX5.CheckedChanged
        Dim row(2) As String


        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(1, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGridView1.Rows.Clear()
        For i As Integer = 0 To cabCNCSlidingDoorsList.Count - 1
            row(0) = cabCNCSlidingDoorsList(i).slidingDoorName
            row(1) = ""
            row(2) = Val(Replace(cabCNCSlidingDoorsList(i).slidingDoorPrice, ",", "."))
            DataGridView1.Rows.Add(row)
        Next

        TextBoxX2.Visible = False
    End Sub

    ''' <summary>
    ''' Shows only free patterns whose type is the literal "Haengeschrankbeschlag". The save branch
    ''' filters with the same string through Where, which keeps list order, so row i matches the
    ''' i-th matching pattern.
    ''' </summary>
    Private Sub CheckBoxX6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX6.CheckedChanged
        Dim row(2) As String


        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(1, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGridView1.Rows.Clear()
        For i As Integer = 0 To cabCNCFreePatternList.Count - 1
            ' The comparison is exact and case-sensitive. A pattern whose type differs only in
            ' spelling is not shown here and falls into the CheckBoxX10 catch-all view.
            If cabCNCFreePatternList(i).freePatternType = "Haengeschrankbeschlag" Then
                row(0) = cabCNCFreePatternList(i).freePatternName
                row(1) = ""
                row(2) = Val(Replace(cabCNCFreePatternList(i).freePatternPrice, ",", "."))
                DataGridView1.Rows.Add(row)
            End If

        Next

        TextBoxX2.Visible = False
    End Sub

    ''' <summary>
    ''' Lock view. It filters free patterns on the literal type "Schloss", in the same order that
    ''' the save branch reproduces.
    ''' </summary>
    Private Sub CheckBoxX7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX7.CheckedChanged
        Dim row(2) As String


        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(1, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGridView1.Rows.Clear()
        For i As Integer = 0 To cabCNCFreePatternList.Count - 1
            If cabCNCFreePatternList(i).freePatternType = "Schloss" Then
                row(0) = cabCNCFreePatternList(i).freePatternName
                row(1) = ""
                row(2) = Val(Replace(cabCNCFreePatternList(i).freePatternPrice, ",", "."))
                DataGridView1.Rows.Add(row)
            End If

        Next

        TextBoxX2.Visible = False
    End Sub

    ''' <summary>
    ''' Plinth leg view. Row i maps to cabCNCPlinthLegList(i) on save.
    ''' </summary>
    Private Sub CheckBoxX8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX8.CheckedChanged
        Dim row(2) As String


        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(1, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGridView1.Rows.Clear()
        For i As Integer = 0 To cabCNCPlinthLegList.Count - 1
            row(0) = cabCNCPlinthLegList(i).legName
            row(1) = cabCNCPlinthLegList(i).legFamilyName
            row(2) = Val(Replace(cabCNCPlinthLegList(i).legPrice, ",", "."))
            DataGridView1.Rows.Add(row)
        Next
        TextBoxX2.Visible = False

    End Sub

    ''' <summary>
    ''' Handle view. It filters on cabConstants.nameHandle, the same value Estimating_Load writes
    ''' into this button's label.
    ''' </summary>
    Private Sub CheckBoxX9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX9.CheckedChanged
        Dim row(2) As String


        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(1, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGridView1.Rows.Clear()
        For i As Integer = 0 To cabCNCFreePatternList.Count - 1
            If cabCNCFreePatternList(i).freePatternType = cabConstants.nameHandle Then
                row(0) = cabCNCFreePatternList(i).freePatternName
                row(1) = ""
                row(2) = Val(Replace(cabCNCFreePatternList(i).freePatternPrice, ",", "."))
                DataGridView1.Rows.Add(row)
            End If

        Next

        TextBoxX2.Visible = False

    End Sub

    ''' <summary>
    ''' Catch-all view built from three lists in a fixed order: free patterns that are not locks,
    ''' wall-cabinet fittings or handles, then all cloth rails, then all covers. ButtonX1_Click
    ''' splits the rows back into these three blocks by their counts.
    ''' </summary>
    Private Sub CheckBoxX10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX10.CheckedChanged
        Dim row(2) As String


        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(1, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGridView1.Rows.Clear()
        For i As Integer = 0 To cabCNCFreePatternList.Count - 1
            ' This excludes exactly the three types shown by CheckBoxX6, CheckBoxX7 and
            ' CheckBoxX9, so every free pattern appears in exactly one of the four views.
            If cabCNCFreePatternList(i).freePatternType <> "Schloss" And cabCNCFreePatternList(i).freePatternType <> "Haengeschrankbeschlag" And cabCNCFreePatternList(i).freePatternType <> cabConstants.nameHandle Then
                row(0) = cabCNCFreePatternList(i).freePatternName
                row(1) = ""
                row(2) = Val(Replace(cabCNCFreePatternList(i).freePatternPrice, ",", "."))
                DataGridView1.Rows.Add(row)
            End If

        Next
        ' Cloth rails are appended after the filtered patterns with no separator row, so the only
        ' boundary is the count of filtered patterns.
        For i As Integer = 0 To cabCNCClothRailList.Count - 1

            row(0) = cabCNCClothRailList(i).clothRailName
            row(1) = ""
            row(2) = Val(Replace(cabCNCClothRailList(i).clothRailPrice, ",", "."))
            DataGridView1.Rows.Add(row)


        Next
        For i As Integer = 0 To cabCNCCoverList.Count - 1

            row(0) = cabCNCCoverList(i).coverName
            row(1) = ""
            row(2) = Val(Replace(cabCNCCoverList(i).coverPrice, ",", "."))
            DataGridView1.Rows.Add(row)


        Next

        TextBoxX2.Visible = False

    End Sub

    ''' <summary>
    ''' Flap view. Row i maps to cabCNCLidList(i) on save.
    ''' </summary>
    Private Sub CheckBoxX11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX11.CheckedChanged
        Dim row(2) As String


        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(1, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGridView1.Rows.Clear()
        For i As Integer = 0 To cabCNCLidList.Count - 1

            row(0) = cabCNCLidList(i).lidName
            row(1) = ""
            row(2) = Val(Replace(cabCNCLidList(i).lidPrice, ",", "."))
            DataGridView1.Rows.Add(row)


        Next

        TextBoxX2.Visible = False


    End Sub

    ''' <summary>
    ''' Writes the grid's price column back into the list behind whichever radio button is checked,
    ''' then applies the currency, saves, and reloads. Every branch guards its target index against
    ''' the list length, so extra rows are ignored, not written.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Dim delta As Integer

        ' In the full cost-centre view, rows 0 to 15 are list indices 0 to 15. From row 16 on,
        ' delta 2 skips the hidden entries 16 and 17. Example: row 16 goes to entry 18 and row 20
        ' to entry 22.
        If CheckBoxX1.Checked And CheckBox1.Checked Then
            delta = 0
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If i = 16 Then
                    delta = 2
                End If
                ' The currency is stored on each entry written here, and it is also stamped on
                ' every pricing entry after the branches finish.
                If (i + delta) < cabPricingList.Count Then
                    cabPricingList(i + delta).pricePrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                    cabPricingList(i + delta).priceCurrency = TextBoxX1.Text
                End If

            Next
        ElseIf CheckBoxX1.Checked And CheckBox1.Checked = False Then
            ' In the surcharge-only view, row 0 is entry 16 and row 1 is entry 17, matching the
            ' two rows that doCheckboxX1_CheckedChanged adds when CheckBox1 is unchecked.
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If (i + 16) < cabPricingList.Count Then
                    cabPricingList(i + 16).pricePrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                    cabPricingList(i + 16).priceCurrency = TextBoxX1.Text
                End If

            Next
        ElseIf CheckBoxX2.Checked Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' The drawers are re-sorted with the same key as the display handler, so row i
                ' refers to the i-th drawer by family name.
                Dim sortedDrawers = cabCNCDrawersList.OrderBy(Function(a) a.drawerFamilyName).ToList
                If i < sortedDrawers.Count Then
                    sortedDrawers.Item(i).drawerPrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                End If

            Next
        ElseIf CheckBoxX3.Checked Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If i < cabCNCHingesList.Count Then
                    cabCNCHingesList(i).hingePrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                End If

            Next
        ElseIf CheckBoxX4.Checked Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If i < cabCNCPatternList.Count Then
                    cabCNCPatternList(i).patternPrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                    ' Unlike the other categories, the connector description column is written
                    ' back, so edits to the description cell persist.
                    cabCNCPatternList(i).patternDescription = DataGridView1.Item(1, i).Value
                End If

            Next
        ElseIf CheckBoxX5.Checked Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If i < cabCNCSlidingDoorsList.Count Then
                    cabCNCSlidingDoorsList(i).slidingDoorPrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                End If

            Next
        ElseIf CheckBoxX6.Checked Then
            ' The same Where filter as the display handler, so the i-th matching fitting receives
            ' row i.
            Dim sortedPatterns = cabCNCFreePatternList.Where(Function(a) a.freePatternType = "Haengeschrankbeschlag").ToList

            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If i < sortedPatterns.Count Then
                    sortedPatterns(i).freePatternPrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                End If

            Next
        ElseIf CheckBoxX7.Checked Then
            Dim sortedPatterns = cabCNCFreePatternList.Where(Function(a) a.freePatternType = "Schloss").ToList

            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If i < sortedPatterns.Count Then
                    sortedPatterns(i).freePatternPrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                End If

            Next
        ElseIf CheckBoxX8.Checked Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If i < cabCNCPlinthLegList.Count Then
                    cabCNCPlinthLegList(i).legPrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                End If

            Next
        ElseIf CheckBoxX9.Checked Then
            Dim sortedPatterns = cabCNCFreePatternList.Where(Function(a) a.freePatternType = cabConstants.nameHandle).ToList

            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If i < sortedPatterns.Count Then
                    sortedPatterns(i).freePatternPrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                End If

            Next
        ElseIf CheckBoxX10.Checked Then
            ' Rebuilds the first block of the catch-all view with the identical three-way
            ' exclusion, so its count marks where cloth rail rows begin.
            Dim sortedPatterns = cabCNCFreePatternList.Where(Function(a) a.freePatternType <> "Schloss" And a.freePatternType <> "Haengeschrankbeschlag" And a.freePatternType <> cabConstants.nameHandle).ToList

            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If i < sortedPatterns.Count Then
                    sortedPatterns(i).freePatternPrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                End If

            Next
            ' Example with 3 filtered patterns, 2 cloth rails and 4 covers: rows 0 to 2 are
            ' patterns, rows 3 to 4 are cloth rails (row minus 3), and rows 5 to 8 are covers (row
            ' minus 5).
            Dim clothRailStart = sortedPatterns.Count
            For i As Integer = clothRailStart To DataGridView1.Rows.Count - 1
                If i < sortedPatterns.Count + cabCNCClothRailList.Count Then
                    cabCNCClothRailList(i - sortedPatterns.Count).clothRailPrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                End If

            Next
            ' Cover rows start after both earlier blocks. Subtracting both counts gives the index
            ' into cabCNCCoverList.
            For i As Integer = clothRailStart + cabCNCClothRailList.Count To DataGridView1.Rows.Count - 1
                If i < sortedPatterns.Count + cabCNCClothRailList.Count + cabCNCCoverList.Count Then
                    cabCNCCoverList(i - sortedPatterns.Count - cabCNCClothRailList.Count).coverPrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                End If
            Next
        ElseIf CheckBoxX11.Checked Then
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                If i < cabCNCLidList.Count Then
                    cabCNCLidList(i).lidPrice = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                End If

            Next
        ElseIf CheckBoxX12.Checked Then

            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Panels are matched by name, not position, because the search box may have
                ' filtered the grid. Every panel with that name receives the price, and a row with
                ' no match changes nothing.
                Dim sorted = cabPanelList.Where(Function(a) a.panelName = DataGridView1.Item(0, i).Value).ToList
                If sorted.Count > 0 Then
                    For Each one In sorted
                        one.panelPriceSQM = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                    Next
                End If

            Next
        ElseIf CheckBoxX13.Checked Then

            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Edges follow the same rule: match by name so filtered rows still land correctly,
                ' and update all duplicates.
                Dim sorted = cabEdgeList.Where(Function(a) a.edgeName = DataGridView1.Item(0, i).Value).ToList
                If sorted.Count > 0 Then
                    For Each one In sorted
                        one.edgePricePM = Val(Replace(DataGridView1.Item(2, i).Value, ",", "."))
                    Next
                End If

            Next
        End If

        ' The currency from TextBoxX1 is applied to every pricing entry, whatever category was
        ' saved.
        For Each one In cabPricingList
            one.priceCurrency = TextBoxX1.Text
        Next

        ' currencyStr also supplies the currency for the pricing entries that Estimating_Load adds
        ' later.
        currencyStr = TextBoxX1.Text


        ' Each save is followed by a reload, so the in-memory lists are replaced by what was just
        ' written before the user edits further.
        saveHardware()
        loadHardware()
        saveMaterial()
        loadMaterial()
    End Sub

    ''' <summary>
    ''' Prepares the form on opening: it sets labels, takes the currency from the first pricing
    ''' entry, and, when checkVersionOK passes, shows the extra views and extends cabPricingList in
    ''' fixed steps.
    ''' </summary>
    Private Sub Estimating_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        translateText()

        ' Reads entry 0 directly, so this needs at least one pricing entry before the form opens.
        TextBoxX1.Text = cabPricingList(0).priceCurrency
        ' This runs after translateText, so this label replaces the translated text with the
        ' handle type string that the handle view filters on.
        CheckBoxX9.Text = cabConstants.nameHandle

        If checkVersionOK(202316) Then
            CheckBoxX12.Visible = True
            CheckBoxX12.Text = useLanguage.ArtikelFormMaterialLanguage


            CheckBox1.Visible = True
            ' The ElseIf chain adds at most one step per block. Example: starting at 16 with both
            ' version checks passing, the first block grows the list to 18 and the second to 21.
            ' The next Load takes 21 to 23. Indices 16 to 22 therefore keep a fixed meaning.
            If cabPricingList.Count = 16 Then

                ' The percentage surcharge starts at -1 and the amount surcharge at 0. Neither is
                ' above 0, so CheckBox1 stays checked for a freshly added pair.
                cabPricingList.Add(New pricing(useLanguage.calcAufschlagProzentlanguage, useLanguage.calcAufschlagProzentTextlanguage, -1, "", currencyStr))
                cabPricingList.Add(New pricing(useLanguage.calcAufschlagEurolanguage, useLanguage.calcAufschlagEuroTextlanguage, 0, "", currencyStr))
            ElseIf cabPricingList.Count = 18 Then

                cabPricingList.Add(New pricing("Zuschnitt pro qm", "Preis für Zuschnitt pro qm", 0, "", currencyStr))
                cabPricingList.Add(New pricing("Winkelzuschnitt 45", "Preis für Winkelzuschnitt 45", 0, "", currencyStr))
                cabPricingList.Add(New pricing("Bekanten Innenecke", "Preis Bekanten Innenecke", 0, "", currencyStr))
            ElseIf cabPricingList.Count = 21 Then

                cabPricingList.Add(New pricing("Rundbekantung Teil", "Preis Rundbekantung pro Teil", 0, "", currencyStr))
                cabPricingList.Add(New pricing("Rundbekantung pro m", "Preis Rundbekantung pro Meter", 0, "", currencyStr))
            End If
            ' A positive surcharge price switches CheckBox1 off. That fires
            ' CheckBox1_CheckedChanged, which rebuilds the cost-centre grid to show only entries
            ' 16 and 17.
            If cabPricingList(16).pricePrice > 0 Or cabPricingList(17).pricePrice > 0 Then
                CheckBox1.Checked = False
            End If
        End If
        ' This block repeats the growth steps of the previous one, so whichever version checks
        ' pass, the list reaches the same layout over successive loads.
        If checkVersionOK(202349) Then
            CheckBoxX13.Visible = True
            CheckBoxX13.Text = useLanguage.ArtikelFormKanteLanguage

            CheckBox1.Visible = True
            If cabPricingList.Count = 16 Then

                cabPricingList.Add(New pricing(useLanguage.calcAufschlagProzentlanguage, useLanguage.calcAufschlagProzentTextlanguage, -1, "", currencyStr))
                cabPricingList.Add(New pricing(useLanguage.calcAufschlagEurolanguage, useLanguage.calcAufschlagEuroTextlanguage, 0, "", currencyStr))
            ElseIf cabPricingList.Count = 18 Then

                cabPricingList.Add(New pricing("Zuschnitt pro qm", "Preis für Zuschnitt pro qm", 0, "", currencyStr))
                cabPricingList.Add(New pricing("Winkelzuschnitt 45", "Preis für Winkelzuschnitt 45", 0, "", currencyStr))
                cabPricingList.Add(New pricing("Bekanten Innenecke", "Preis Bekanten Innenecke", 0, "", currencyStr))
            ElseIf cabPricingList.Count = 21 Then

                cabPricingList.Add(New pricing("Rundbekantung Teil", "Preis Rundbekantung pro Teil", 0, "", currencyStr))
                cabPricingList.Add(New pricing("Rundbekantung pro m", "Preis Rundbekantung pro Meter", 0, "", currencyStr))
            End If
            If cabPricingList(16).pricePrice > 0 Or cabPricingList(17).pricePrice > 0 Then
                CheckBox1.Checked = False
            End If
        End If


    End Sub
    ''' <summary>
    ''' Sets the translated labels for the fixed controls. The labels of CheckBoxX12 and CheckBoxX13
    ''' are set in Estimating_Load only when those buttons are made visible.
    ''' </summary>
    Private Sub translateText()

        CheckBoxX1.Text = useLanguage.estimatingKostenstellen
        CheckBoxX2.Text = useLanguage.estimatingAuszug
        CheckBoxX3.Text = useLanguage.estimatingHinges
        CheckBoxX4.Text = useLanguage.detailsVerbinder
        CheckBoxX5.Text = useLanguage.nameSlidingDoorLanguage
        CheckBoxX6.Text = useLanguage.estimatingHaengeschrank
        CheckBoxX7.Text = useLanguage.nameSchlossLanguage
        CheckBoxX8.Text = useLanguage.PlinthLegDetailsTitleLanguage
        CheckBoxX9.Text = useLanguage.estimatingSonstiges
        CheckBoxX10.Text = useLanguage.estimatingSonstiges
        CheckBoxX11.Text = useLanguage.nameKlappeLanguage
        ButtonX1.Text = useLanguage.detailsSichern

        LabelX1.Text = useLanguage.EstimatingWaehrung

    End Sub
    ''' <summary>
    ''' Panel view, filtered case-insensitively by the text in TextBoxX2. Prices are per square
    ''' metre, taken from panelPriceSQM.
    ''' </summary>
    Private Sub CheckBoxX12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX12.CheckedChanged
        Dim row(2) As String

        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(1, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGridView1.Rows.Clear()
        For i As Integer = 0 To cabPanelList.Count - 1
            ' An empty or blank search text shows every panel. Any other text keeps names
            ' containing it in any letter case.
            If cabPanelList(i).panelName.ToUpper.Contains(TextBoxX2.Text.ToUpper) Or TextBoxX2.Text.Trim = "" Then
                row(0) = cabPanelList(i).panelName
                row(1) = ""
                row(2) = Val(Replace(cabPanelList(i).panelPriceSQM, ",", "."))
                DataGridView1.Rows.Add(row)
            End If
        Next
        ' The search box is shown only for the panel and edge views, so typing in it implies one
        ' of those two is active.
        TextBoxX2.Visible = True


    End Sub
    ''' <summary>
    ''' Edge view, filtered the same way as panels. Prices are per metre, taken from edgePricePM.
    ''' </summary>
    Private Sub CheckBoxX13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX13.CheckedChanged
        Dim row(2) As String

        DataGridView1.Columns.Clear()
        DataGridView1.Columns.Add(0, useLanguage.ArtikelFormNameLanguage)
        DataGridView1.Columns.Add(1, useLanguage.ArtikelFormBeschreibungLanguage)
        DataGridView1.Columns.Add(1, useLanguage.labelTextPreis)
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGridView1.Rows.Clear()
        For i As Integer = 0 To cabEdgeList.Count - 1
            If cabEdgeList(i).edgeName.ToUpper.Contains(TextBoxX2.Text.ToUpper) Or TextBoxX2.Text.Trim = "" Then
                row(0) = cabEdgeList(i).edgeName
                row(1) = ""
                row(2) = Val(Replace(cabEdgeList(i).edgePricePM, ",", "."))
                DataGridView1.Rows.Add(row)
            End If
        Next
        TextBoxX2.Visible = True


    End Sub

    ''' <summary>
    ''' Re-applies the name filter after each key. The edge view is rebuilt in full by its handler;
    ''' otherwise the panel view is assumed and only its rows are refilled, keeping the columns
    ''' already built.
    ''' </summary>
    Private Sub TextBoxX2_Keyup(sender As Object, e As KeyEventArgs) Handles TextBoxX2.KeyUp
        Dim row(2) As String

        ' Delegating to the edge handler also rebuilds its columns, which is harmless because they
        ' match the current view.
        If CheckBoxX13.Checked Then
            CheckBoxX13_CheckedChanged(sender, EventArgs.Empty)
            Exit Sub
        End If

        ' Only rows are cleared, so the three columns left by CheckBoxX12_CheckedChanged must
        ' still be in place.
        DataGridView1.Rows.Clear()
        For i As Integer = 0 To cabPanelList.Count - 1
            If cabPanelList(i).panelName.ToUpper.Contains(TextBoxX2.Text.ToUpper) Or TextBoxX2.Text.Trim = "" Then
                row(0) = cabPanelList(i).panelName
                row(1) = ""
                row(2) = Val(Replace(cabPanelList(i).panelPriceSQM, ",", "."))
                DataGridView1.Rows.Add(row)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Toggling between the full cost-centre view and the surcharge-only view rebuilds the
    ''' cost-centre grid, but only while the cost-centre category is selected.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBoxX1.Checked Then
            doCheckboxX1_CheckedChanged()
        End If

    End Sub

    Private Sub ButtonX1_ClientSizeChanged(sender As Object, e As EventArgs) Handles ButtonX1.ClientSizeChanged

    End Sub
End Class
