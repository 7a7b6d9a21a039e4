' Exports the part list shown in DataGridView1 to a file, and prints the model view and that list.
' The export handler takes the separator from the INI export profile chosen in ComboBox2 and asks
' for a target file. It hands .c2h, .stk, .stkOSD and .TRIVISOXML targets to their own exporters
' after refilling the grid. Every other target is written here as rows of separated text, and a
' .pmxml target first saves a render image and an XML file. The print handler starts two print
' jobs that share mRow and newpage with the PrintPage handler: one for the model image, one for
' the grid rows, spread over as many pages as needed.
Imports System.Data.OleDb
Imports System.IO
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports System.Drawing.Imaging
Imports Newtonsoft.Json
Imports RestSharp
Imports System.Windows.Forms
Imports System.Drawing


Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Exports the part list to the file the user picks, and the chosen extension decides which
    ''' writer runs. When goOnly is set, handleGoOnly can stop the export and put the grid on the
    ''' clipboard instead.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim exportSep As String

        ' A semicolon is the fallback while no separator is set; the profile values read below
        ' then replace it.
        If ASCIISeparator = "" Then
            ASCIISeparator = ";"
        End If

        ' The export profiles in the INI file are numbered from 1, so the combo box index is
        ' shifted by one: index 0 reads Separator1 and ASCIISeparator1.
        Dim columnSep As String = INI.Lesen("Export", "Separator" & ComboBox2.SelectedIndex + 1, iniTelteDex)
        Dim asciiSep As String = INI.Lesen("Export", "ASCIISeparator" & ComboBox2.SelectedIndex + 1, iniTelteDex)
        If asciiSep = "" Then asciiSep = ";"
        ' The word TAB stands for a tab character. The general ASCIISeparator key overrides the
        ' profile's own key whenever it says TAB.
        If asciiSep = "TAB" Then asciiSep = vbTab
        If INI.Lesen("Export", "ASCIISeparator", iniTelteDex) = "TAB" Then asciiSep = vbTab
        ASCIISeparator = asciiSep

        exportSep = ASCIISeparator
        Dim filename As String = ""
        Dim fn As SaveFileDialog = New SaveFileDialog
        fn.Filter = "CSV Files (*.csv)|*.csv|TXT Files (*.txt)|*.txt|OPTIMA (*.wop)|*.wop|Valmetra (*.c2h)|*.c2h|Schnittprofit Nesting (*.pnx)|*.pnx|Production Manager (*.pmxml)|*.pmxml"
        ' When checkVersionOK passes, the filter gains three more entries. The pseudo-extensions
        ' .TRIVISOXML and .stkOSD only tell the targets apart, and they are swapped for real
        ' extensions further down.
        If checkVersionOK(202349) Then
            fn.Filter = "CSV Files (*.csv)|*.csv|TXT Files (*.txt)|*.txt|OPTIMA (*.wop)|*.wop|Valmetra (*.c2h)|*.c2h|Schnittprofit Nesting (*.pnx)|*.pnx|Production Manager (*.pmxml)|*.pmxml|Triviso (*.xml)|*.TRIVISOXML|ARDIS (*.stk)|*.stk|OSD (*.stk)|*.stkOSD"
        End If


        ' i is shared across this method. It finds the profile whose Name matches ComboBox2 and
        ' still holds that number when the Header key is read before the rows are written. The row
        ' loop then reuses it.
        Dim i As Integer = 1

        If startPelraTo = True And 1 = 0 Then
            fn.Filter = "Valmetra (*.c2h)|*.c2h|TXT Files (*.txt)|*.txt|OPTIMA (*.wop)|*.wop|CSV (*.csv)|*.csv|Schnittprofit Nesting (*.pnx)|*.pnx"

            Dim year As String = DateTime.Now.Year.ToString()
            Dim month As String = DateTime.Now.Month.ToString()
            Dim day As String = DateTime.Now.Day.ToString()
            Dim actualDate As String = String.Concat(year, month, day)
            lastFileFileName = ProjektAnschrift_Text & ".c2h"
            ComboBox2.Text = ""
            fn.InitialDirectory = ProjektKunde_Text
            fn.FileName = lastFileFileName
        Else
            Dim tmp As String = INI.Lesen("Export", "Name" & i, iniTelteDex)
            Dim iniPositionCounter As String = ""
            ' Walks Name1, Name2 and so on until an entry is empty. The first name equal to the
            ' combo box text gives the start folder from its Dir key. With no match, the loop ends
            ' with i one past the last profile.
            Do Until tmp = ""
                If tmp = ComboBox2.Text Then
                    iniPositionCounter = INI.Lesen("Export", "Dir" & i, iniTelteDex)
                    fn.InitialDirectory = iniPositionCounter
                    Exit Do
                End If
                i = i + 1
                tmp = INI.Lesen("Export", "Name" & i, iniTelteDex)
            Loop

            ' Suggests the last file's name without its folder and without anything from its first
            ' dot on: C:\jobs\Kitchen.v2.tc3d gives Kitchen. A name is only suggested when a
            ' profile folder matched or the last file still exists.
            Dim teileStrings() As String = Split(lastFileFileName, "\", , CompareMethod.Binary)

            If iniPositionCounter <> "" Then
                fn.FileName = Replace(Replace(teileStrings.Last, ".tc3d", ""), "\\", "\")
                fn.FileName = Replace(Replace(teileStrings.Last, ".tc3D", ""), "\\", "\")
                fn.FileName = Replace(Replace(teileStrings.Last, ".TC3D", ""), "\\", "\")
                Dim NameStrings() As String = Split(teileStrings.Last, ".", , CompareMethod.Binary)
                fn.FileName = Replace(NameStrings.First, "\\", "\")
            ElseIf IO.File.Exists(lastFileFileName) Then
                fn.FileName = Replace(teileStrings.Last, ".tc3d", "")
                fn.FileName = Replace(teileStrings.Last, ".tc3D", "")
                fn.FileName = Replace(teileStrings.Last, ".TC3D", "")
                Dim NameStrings() As String = Split(teileStrings.Last, ".", , CompareMethod.Binary)
                fn.FileName = NameStrings.First
            End If

        End If


        If fn.ShowDialog = Windows.Forms.DialogResult.OK Then

            filename = fn.FileName
        End If
        ' A cancelled dialog leaves filename empty and ends the export.
        If filename = "" Then Exit Sub
        ' Each of the next four formats clears the grid's columns, refills the grid with
        ' fillPartListInGrid(valmetraExportStr), passes the file name to its exporter and returns
        ' without writing the text file.
        If filename.EndsWith(".c2h") Then

            Dim partListCheckChange As Integer = 0
            If cabParameterList(0).cabPointsCheckChangePartlist = ComboBox2.SelectedIndex + 1 & createCheckStr() Then
            End If

            ' On a result of 0, handleGoOnly's path copies the whole grid to the clipboard and
            ' stops. Any other result clears goOnly and sets partListForPoints before the export
            ' goes on.
            If partListCheckChange <> 0 Then
                goOnly = False
                partListForPoints = True
            ElseIf goOnly = True Then
                ' Points are the part count times the export factor, rounded by CLng (40 parts ×
                ' 1.5 = 60 points, message "Partlist : Parts : 40;BrararioPOINTS : 60").
                Dim handleGoOnlyResult As Integer = handleGoOnly(CLng(partCountExport * factorPartlistExport), "Partlist : Parts : " & partCountExport & ";BrararioPOINTS : " & partCountExport * factorPartlistExport)
                If handleGoOnlyResult = 0 Then
                    DataGridView1.SelectAll()
                    Dim clipData As DataObject = DataGridView1.GetClipboardContent()
                    If clipData IsNot Nothing Then
                        Clipboard.SetDataObject(clipData)
                    End If
                    Exit Sub
                End If
                goOnly = False
                partListForPoints = True
            End If

            DataGridView1.Columns.Clear()

            fillPartListInGrid(valmetraExportStr)
            exportValmetra.exportAllDataGrid(filename)
            Exit Sub
        ElseIf filename.EndsWith(".stk") Then
            Dim partListCheckChange As Integer = 0
            If cabParameterList(0).cabPointsCheckChangePartlist = ComboBox2.SelectedIndex + 1 & createCheckStr() Then
            End If

            If partListCheckChange <> 0 Then
                goOnly = False
                partListForPoints = True
            ElseIf goOnly = True Then
                Dim handleGoOnlyResult As Integer = handleGoOnly(CLng(partCountExport * factorPartlistExport), "Partlist : Parts : " & partCountExport & ";BrararioPOINTS : " & partCountExport * factorPartlistExport)
                If handleGoOnlyResult = 0 Then
                    DataGridView1.SelectAll()
                    Dim clipData As DataObject = DataGridView1.GetClipboardContent()
                    If clipData IsNot Nothing Then
                        Clipboard.SetDataObject(clipData)
                    End If
                    Exit Sub
                End If
                goOnly = False
                partListForPoints = True
            End If

            DataGridView1.Columns.Clear()

            fillPartListInGrid(valmetraExportStr)
            exportARDIS.exportAllCabParts(filename)
            Exit Sub
        ElseIf filename.EndsWith(".stkOSD") Then

            ' Turns the pseudo-extension into .stk, so this target gets the same file extension as
            ' the other .stk target.
            filename = Replace(filename, ".stkOSD", ".stk")
            Dim partListCheckChange As Integer = 0
            If cabParameterList(0).cabPointsCheckChangePartlist = ComboBox2.SelectedIndex + 1 & createCheckStr() Then
            End If

            If partListCheckChange <> 0 Then
                goOnly = False
                partListForPoints = True
            ElseIf goOnly = True Then
                Dim handleGoOnlyResult As Integer = handleGoOnly(CLng(partCountExport * factorPartlistExport), "Partlist : Parts : " & partCountExport & ";BrararioPOINTS : " & partCountExport * factorPartlistExport)
                If handleGoOnlyResult = 0 Then
                    DataGridView1.SelectAll()
                    Dim clipData As DataObject = DataGridView1.GetClipboardContent()
                    If clipData IsNot Nothing Then
                        Clipboard.SetDataObject(clipData)
                    End If
                    Exit Sub
                End If
                goOnly = False
                partListForPoints = True
            End If

            DataGridView1.Columns.Clear()

            fillPartListInGrid(valmetraExportStr)
            exportOSD.exportAllCabParts(filename)
            Exit Sub
        ElseIf filename.EndsWith(".TRIVISOXML") Then
            ' Turns the pseudo-extension into .xml before the exporter gets the name.
            filename = Replace(filename, ".TRIVISOXML", ".xml")
            Dim partListCheckChange As Integer = 0
            If cabParameterList(0).cabPointsCheckChangePartlist = ComboBox2.SelectedIndex + 1 & createCheckStr() Then
            End If

            If partListCheckChange <> 0 Then
                goOnly = False
                partListForPoints = True
            ElseIf goOnly = True Then
                Dim handleGoOnlyResult As Integer = handleGoOnly(CLng(partCountExport * factorPartlistExport), "Partlist : Parts : " & partCountExport & ";BrararioPOINTS : " & partCountExport * factorPartlistExport)
                If handleGoOnlyResult = 0 Then
                    DataGridView1.SelectAll()
                    Dim clipData As DataObject = DataGridView1.GetClipboardContent()
                    If clipData IsNot Nothing Then
                        Clipboard.SetDataObject(clipData)
                    End If
                    Exit Sub
                End If
                goOnly = False
                partListForPoints = True
            End If

            DataGridView1.Columns.Clear()

            fillPartListInGrid(valmetraExportStr)
            exportTriviso_XML.exportAllCabParts(filename)
            Exit Sub
        ElseIf filename.EndsWith(".pmxml") Then
            If goOnly = True Then
                Dim handleGoOnlyResult As Integer = handleGoOnly(CLng(partCountExport * factorPartlistExport), "Partlist : Parts : " & partCountExport & ";BrararioPOINTS : " & partCountExport * factorPartlistExport)
                If handleGoOnlyResult = 0 Then
                    DataGridView1.SelectAll()
                    Dim clipData As DataObject = DataGridView1.GetClipboardContent()
                    If clipData IsNot Nothing Then
                        Clipboard.SetDataObject(clipData)
                    End If
                    Exit Sub
                End If
                goOnly = False
                partListForPoints = True
            End If


            ' Milliseconds since the Unix epoch, as text, name the thumbnail and stay in
            ' idTimerStr. The row writer below puts that value before each PDF link.
            Dim dateTimeStampMillis As Long = Now.ToUniversalTime().Subtract(New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalMilliseconds
            idTimerStr = dateTimeStampMillis.ToString()
            Dim thumbnailfilename As String = idTimerStr & ".jpg"
            ' The model is rendered at four times its on-screen size and saved as a JPEG in the
            ' application's startup folder.
            Dim MyThumbnailBitMap As Bitmap = Model1.RenderToBitmap(New Size(Model1.Width * 4, Model1.Height * 4))
            MyThumbnailBitMap.Save((Application.StartupPath & "\" & thumbnailfilename).Replace("\"c, Path.DirectorySeparatorChar), ImageFormat.Jpeg)

            exportHOMAG_PM.exportAllCabParts(Replace(filename, ".pmxml", ".xml"))
            filename = Replace(filename, ".pmxml", "\Partlist.csv")
        End If

        Dim fs As FileStream
        Dim sw As StreamWriter


        ' FileMode.Create overwrites an existing file, and the writer uses the system's default
        ' encoding.
        fs = New FileStream(filename, FileMode.Create, FileAccess.Write)
        sw = New StreamWriter(fs, System.Text.Encoding.Default)


        Dim tmpString As String
        Dim columncount As Integer

        ' Builds the header line from every column's header text joined by the separator. It also
        ' notes which columns hold partListHeader(103) and partListHeader(36); each index stays -1
        ' when its column is absent.
        columncount = Me.DataGridView1.Columns.Count - 1
        Dim col_additionalCodes = -1
        Dim col_pdfLink = -1

        For col As Integer = 0 To columncount

            If Me.DataGridView1.Columns(col).HeaderText = cabConstants.partListHeader(103) Then
                col_additionalCodes = col
            ElseIf Me.DataGridView1.Columns(col).HeaderText = cabConstants.partListHeader(36) Then
                col_pdfLink = col
            End If


            If col = 0 Then
                tmpString = Me.DataGridView1.Columns(col).HeaderText
            Else
                tmpString = tmpString & exportSep & Me.DataGridView1.Columns(col).HeaderText
            End If
        Next


        ' A .wop file gets a fixed preamble of blank and ¥ lines plus a single | line, no header,
        ' and | as the row separator. Other files get the header line unless Header<i> of the
        ' matched profile is 0.
        If filename.EndsWith(".wop") Then

            exportSep = "|"

            sw.WriteLine("")
            sw.WriteLine("¥")
            sw.WriteLine("")
            sw.WriteLine("¥")
            sw.WriteLine("")
            sw.WriteLine("¥")
            sw.WriteLine("")
            sw.WriteLine("")

            sw.WriteLine("|")

        ElseIf INI.Lesen("Export", "Header" & i, iniTelteDex) <> "0" Then
            sw.WriteLine(tmpString)
        End If

        For i = 0 To Me.DataGridView1.Rows.Count - 1
            Dim onePos As String = ""


            For z = 0 To DataGridView1.Columns.Count - 1

                If z = 0 Then
                    onePos = Me.DataGridView1.Item(z, i).Value
                ElseIf z = col_additionalCodes And col_pdfLink >= 0 And Not ComboBox2.Text.Contains("Warehouse") And INI.Lesen("Partlist", "KeepBitmuster", iniTelteDex) <> "1" Then
                    onePos = onePos & exportSep & idTimerStr & "_" & Me.DataGridView1.Item(col_pdfLink, i).Value
                Else
                    onePos = onePos & exportSep & Me.DataGridView1.Item(z, i).Value
                End If
            Next


            ' Skips rows that hold nothing but separators: with separator ; the row ;;; leaves
            ' length 0 and is not written.
            Dim i2 As Integer
            i2 = Len(Replace(onePos, exportSep, ""))

            If i2 > 0 Then
                ' When replaceDashStr is set, every occurrence of it in the row becomes a dash.
                If replaceDashStr <> "" Then
                    onePos = Replace(onePos, replaceDashStr, "-")
                End If

                sw.WriteLine(onePos)
            End If
        Next

        sw.Close()
        fs.Close()

        ' After the file is written, the count from getNoOfExports is stored on the first cabinet
        ' parameter entry.
        cabParameterList(0).cabPointsPartlist = getNoOfExports()

    End Sub

    ''' <summary>
    ''' Lets the user pick a printer, then prints twice through PrintDocument1: first the model,
    ''' then the part list in landscape.
    ''' </summary>
    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        Try
            ' A cancelled dialog ends here. An exception is only reported, and printing then goes
            ' on with the previous settings.
            PrintDialog1.PrinterSettings = PrintDocument1.PrinterSettings
            'Mit dem PrintDialog auswählen & einrichten
            If PrintDialog1.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            ' Gewählten Printer als Standard setzen
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
        Catch ex As Exception
            MsgBox("Printing Problem" & vbCr & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' A model view at least as tall as it is wide prints in portrait and a wider one in
        ' landscape. For example, 800 wide by 600 high gives 0.75, so it prints in landscape.
        If Model1.Height / Model1.Width >= 1 Then
            PrintDocument1.DefaultPageSettings.Landscape = False
        Else
            PrintDocument1.DefaultPageSettings.Landscape = True
        End If

        ' PrintDocument1_PrintPage reads mRow and newpage, so both must be set before each Print
        ' call. mRow = -1 gives the model page; mRow = 0 starts the list at its first row under a
        ' header line.
        mRow = -1
        newpage = True
        PrintDocument1.Print()
        mRow = 0
        newpage = True
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintDocument1.Print()
    End Sub

    ''' <summary>
    ''' Prints a page of the jobs Button10 sends. mRow = -1: the model as it is shown, fitted into
    ''' the margins, on one page. Else the part list (DataGridView1) from row mRow on: a new page
    ''' (newpage) starts with the column headers, then as many rows as fit, each column at its width
    ''' as far as the page reaches; the next page goes on at row mRow.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        If mRow = -1 Then
            Dim img As Image = Model1.RenderToBitmap(New Size(Model1.Width * 4, Model1.Height * 4))
            Dim adjustedPageSize As New SizeF((CSng(e.MarginBounds.Width)), (CSng(e.MarginBounds.Height)))
            Dim imageSize As SizeF = img.Size
            Dim ImageToPageRatio As Single = img.Width / img.Height
            ' Shrinks the image one unit at a time, width first and then height, keeping its
            ' aspect ratio until it fits inside the margins; it is never enlarged. For example,
            ' 4000 × 2000 fitted into 700 × 1000 ends at 700 × 350.
            While imageSize.Width > adjustedPageSize.Width
                imageSize.Width = imageSize.Width - 1
                imageSize.Height = imageSize.Width / ImageToPageRatio
            End While
            While imageSize.Height > adjustedPageSize.Height
                imageSize.Height = imageSize.Height - 1
                imageSize.Width = imageSize.Height * ImageToPageRatio
            End While
            e.Graphics.DrawImage(img, New RectangleF(e.MarginBounds.X, e.MarginBounds.Y, imageSize.Width, imageSize.Height))
            e.HasMorePages = False
            Exit Sub
        End If

        ' Each pass draws one line of cells and moves down by that row's height. A column that
        ' starts past the right margin is left out, and the last column shown is cut at the
        ' margin.
        Dim y As Single = e.MarginBounds.Top
        Do While mRow < DataGridView1.Rows.Count AndAlso Not DataGridView1.Rows(mRow).IsNewRow
            Dim h As Single = DataGridView1.Rows(mRow).Height
            Dim x As Single = e.MarginBounds.Left
            For Each col As DataGridViewColumn In DataGridView1.Columns
                If col.Visible And x < e.MarginBounds.Right Then
                    Dim w As Single = Math.Min(col.Width, e.MarginBounds.Right - x)
                    e.Graphics.DrawRectangle(Pens.Black, x, y, w, h)
                    Dim cellText As String = col.HeaderText
                    ' The header line uses the header texts and data lines use the formatted cell
                    ' value; appending "" keeps cellText from being Nothing.
                    If Not newpage Then cellText = CStr(DataGridView1.Rows(mRow).Cells(col.Index).FormattedValue) & ""
                    ' The text is cut to the width of its column.
                    While cellText.Length > 0 AndAlso e.Graphics.MeasureString(cellText, DataGridView1.Font).Width > w
                        cellText = cellText.Substring(0, cellText.Length - 1)
                    End While
                    ' Centres the text vertically by offsetting it half the gap between the row
                    ' height and the font height.
                    e.Graphics.DrawString(cellText, DataGridView1.Font, Brushes.Black, x, y + (h - DataGridView1.Font.GetHeight(e.Graphics)) / 2)
                    x = x + w
                End If
            Next
            ' The header line takes a row's place; the row itself follows below it.
            If newpage Then
                newpage = False
            Else
                mRow = mRow + 1
            End If
            y = y + h
            ' The page breaks when another row of the height just drawn would pass the bottom
            ' margin and rows remain. The next page then starts again with the header line.
            If y + h > e.MarginBounds.Bottom AndAlso mRow < DataGridView1.Rows.Count AndAlso Not DataGridView1.Rows(mRow).IsNewRow Then
                newpage = True
                e.HasMorePages = True
                Exit Sub
            End If
        Loop
        ' Reached once every row before the new-row placeholder is printed, so the job ends.
        e.HasMorePages = False

    End Sub


End Class
