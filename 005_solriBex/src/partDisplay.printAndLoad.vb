' Prints cut parts and exports them to DXF, and drives the part display's detail editing controls:
' the cut-out type combo, the cut-out list, the connector combo and form loading. Printing runs in
' two steps. The print button renders one hidden-line view per part, shown one at a time through
' the entity index ranges partEntityStart/partEntityEnd. PrintDocument1_PrintPage then prints one
' page per part, using partCurrent as a shared page cursor. When printAS is 1, the views come from
' the hdlViews list in memory; otherwise the page is read from a part_<index>.emf file in the
' startup folder. Cut-out and connector edits go into a backup record keyed by cabParameterActive
' and the part ID, so that a redraw keeps them.
Imports System.Drawing.Printing
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Drawing.Drawing2D
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar
Imports solriBex.cabPartsControl
Imports devDept.Eyeshot.Control
Imports System.Drawing

Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form


    'printert drucken schritt1
    Private Sub ButtonX1_Click_1(sender As Object, e As EventArgs) Handles ButtonX1.Click

        ' And binds tighter than Or, so isPointsVersion alone always triggers the points check;
        ' goOnly or noPrint trigger it only when isProVersion is False. A result of 0 from
        ' handleGoOnly shows the purchase message and stops before anything is rendered.
        If isPointsVersion Or (goOnly Or noPrint) And Not isProVersion Then
            If handleGoOnly(factorCNCExport, "Print Parts : BrararioPOINTS :" & factorCNCExport) = 0 Then
                ShowMessageErwerben()
                Exit Sub
            End If
        End If

        ' The printer dialog appears only when this version check passes. Cancelling it ends the
        ' whole print, but an exception only shows a message and still leads on to the preview.
        If checkVersionOK(202305) Then
            Try
                PrintDialog1.PrinterSettings = PrintDocument1.PrinterSettings
                If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
                Else
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox("Printing Problem" & Chr(13) & ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If

        lPP = New PrintPreviewDialog
        lPP.Document = PrintDocument1

        Dim t As Integer
        Dim tS As Integer
        Dim tE As Integer
        Dim m As Integer

        ' The page cursor and the view list are reset here, so hdlViews(t) lines up with part t
        ' and the first printed page is part 0.
        partCurrent = 0
        hdlViews.Clear()
        '*****perspektivische anschicht aus, /dis
        ViewportLayout1Detail.ActiveViewport.Camera.ProjectionMode = devDept.Graphics.projectionType.Orthographic

        ' The projection was just switched to orthographic so the hidden-line output is a flat
        ' drawing. Every entity is hidden so that each pass below shows a single part.
        For Each ent As Entity In ViewportLayout1Detail.Entities
            ent.Visible = False
        Next
        ViewportLayout1Detail.Refresh()

        ' For each part t, only the entities from partEntityStart(t) to partEntityEnd(t) are
        ' shown. The count check skips indexes past the end of Entities, and ZoomFit makes the
        ' part fill the view before its lines are computed.
        For t = 0 To partEntityEnd.Count - 1
            If t <= partEntityEnd.Count - 1 Then
                tS = partEntityStart(t)
                tE = partEntityEnd(t)
                For m = tS To tE
                    If m < ViewportLayout1Detail.Entities.Count Then
                        ViewportLayout1Detail.Entities(m).Visible = True
                    End If
                Next
                ViewportLayout1Detail.Refresh()
                ViewportLayout1Detail.ZoomFit()
                ViewportLayout1Detail.Refresh()
            End If

            If printAS = 0 Then

                Dim hlvs As New HiddenLinesViewSettings(ViewportLayout1Detail)
                hlvs.KeepEntityColor = False
                hlvs.KeepEntityLineWeight = False
                hlvs.KeepHiddenSegments = False
                hlvs.PenSilhouette = New Pen(Color.Black, penThicknessDXF)

                ' The file name ends in the part index t, which is the same index PrintPage uses
                ' when it reads part_<partCurrent>.emf. File t must therefore belong to part t.
                hlv = New HiddenLinesViewOnFile(hlvs, Application.StartupPath & "\part_" & t)

                ViewportLayout1Detail.DoWork(hlv)

            Else

                ' This is the vector path used by PrintPage when printAS is 1. Hidden segments are
                ' kept and every pen is black. Each view is appended, so its list index equals the
                ' part index.
                Dim hlvs As New HiddenLinesViewSettings(ViewportLayout1Detail)

                hlvs.KeepEntityColor = False
                hlvs.KeepEntityLineWeight = True
                hlvs.KeepHiddenSegments = True

                hlvs.PenEdge = New Pen(Color.Black, penThicknessDXF)

                hlvs.PenWire = New Pen(Color.Black, penThicknessDXF)

                hlvs.PenSilhouette = New Pen(Color.Black, penThicknessDXF)

                hlvs.PenHiddenEdge = New Pen(Color.Black, penThicknessDXF)

                hlvs.PenHiddenSilhouette = New Pen(Color.Black, penThicknessDXF)
                hlvs.PenHiddenWire = New Pen(Color.Black, penThicknessDXF)

                hlvs.TreatWhiteAsBlack = True  '<--------------------Alle Linien schwarz !
                hlvs.IgnoreTransparency = True
                hlvs.FillRegions = True
                hdlView1 = New MyHiddenLinesViewPrint(hlvs)
                ViewportLayout1Detail.DoWork(hdlView1)
                hdlViews.Add(hdlView1)

            End If

            ' Hiding everything again clears the way for the next part's range.
            For Each ent As Entity In ViewportLayout1Detail.Entities
                ent.Visible = False
            Next
            ViewportLayout1Detail.Refresh()
        Next

        ' All entities are shown again, so the screen looks the same as before the print. Showing
        ' the preview modally raises the PrintPage events that use the views and files built
        ' above.
        For Each ent In ViewportLayout1Detail.Entities
            ent.Visible = True
        Next
        ViewportLayout1Detail.ZoomFit()
        ViewportLayout1Detail.Refresh()

        With lPP
            .Document = PrintDocument1
            .WindowState = FormWindowState.Maximized
            .ShowDialog(Me)
            .Dispose()
        End With

        ' Perspective is restored only after the preview dialog closes, because the printed output
        ' was captured in orthographic mode.
        ViewportLayout1Detail.ActiveViewport.Camera.ProjectionMode = devDept.Graphics.projectionType.Perspective


    End Sub

    'printert drucken schritt2
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' One page is printed per call. partCurrent picks the part, and HasMorePages asks for the
        ' next page until the last part index, partEntityEnd.Count - 1, has been printed.
        If printAS = 1 Then
            Dim tPageMarginsBound As RectangleF = e.MarginBounds
            Dim tnextY As Single = 0
            Dim tverticalOffset As Integer = 0
            Dim tmarginFromBorder As Integer = 5
            ' The view built for this part by ButtonX1_Click_1 is loaded into hdlView1, which is
            ' where PrintPageVector reads from.
            hdlView1 = hdlViews(partCurrent)
            PrintPageVector(sender, e, tnextY, tverticalOffset, tPageMarginsBound, tmarginFromBorder)
            ' As on the EMF path: one page per part, then partCurrent starts again at part 0.
            e.HasMorePages = partCurrent < partEntityEnd.Count - 1
            partCurrent = If(e.HasMorePages, partCurrent + 1, 0)
        Else
            ' The file name is built with backslashes, and these are then swapped for the
            ' platform's directory separator.
            Dim emf As Image = Image.FromFile((Application.StartupPath & "\part_" & partCurrent & ".emf").Replace("\"c, IO.Path.DirectorySeparatorChar))
            Dim adjustedPageSize As New SizeF((CSng(e.MarginBounds.Width)), (CSng(e.MarginBounds.Height)))

            Dim imageSize As SizeF = emf.Size
            ' Keeping this width-to-height ratio fixed preserves the aspect ratio while the size
            ' is reduced step by step.
            Dim ImageToPageRatio As Single = emf.Width / emf.Height
            ' The width shrinks one unit at a time until the image fits the margin width. For
            ' example, a 2000x1000 image (ratio 2) on an 800x1000 area ends at 800x400, and the
            ' height loop then does nothing.
            While imageSize.Width > adjustedPageSize.Width
                imageSize.Width = imageSize.Width - 1
                imageSize.Height = imageSize.Width / ImageToPageRatio
            End While

            ' This second pass handles images that are still too tall. For example, 1000x2000
            ' (ratio 0.5) on 800x1000 first becomes 800x1600 and then 500x1000.
            While imageSize.Height > adjustedPageSize.Height
                imageSize.Height = imageSize.Height - 1
                imageSize.Width = imageSize.Height * ImageToPageRatio
            End While

            Dim rect As RectangleF = New RectangleF(e.MarginBounds.X, e.MarginBounds.Y, imageSize.Width, imageSize.Height)

            ' When the last part has been printed, the cursor wraps to 0, so printing again from
            ' the preview starts at the first part. Otherwise the cursor moves on and another page
            ' is requested.
            If partCurrent >= partEntityEnd.Count - 1 Then
                e.Graphics.DrawImage(emf, rect)
                e.HasMorePages = False
                partCurrent = 0
            Else
                e.Graphics.DrawImage(emf, rect)

                e.HasMorePages = True
                partCurrent = partCurrent + 1
            End If
            emf.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' The output is placed at the left of the margin area, at a top of 0, with a width 20 units
    ''' less than the margins and a fixed height of 1000. nextY, verticalOffset and marginFromBorder
    ''' are passed in but not read here.
    ''' </summary>
    Private Sub PrintPageVector(sender As Object, e As PrintPageEventArgs, ByRef nextY As Single, verticalOffset As Integer, printable As RectangleF, marginFromBorder As Integer)

        hdlView1.PrintRect = New RectangleF(printable.Left, 0,
                                                    printable.Width - 20, 1000)
        hdlView1.Print(e)

    End Sub


    Private Sub ButtonX9_Click(sender As Object, e As EventArgs) Handles ButtonX9.Click
        dxfExportCNC()
    End Sub


    ''' <summary>
    ''' Writes a 2D DXF from a top-view hidden-line projection of the detail viewport. Unlike
    ''' printing, only goOnly triggers the points check here.
    ''' </summary>
    Private Sub ButtonItem3_Click(sender As Object, e As EventArgs) Handles ButtonItem3.Click

        If goOnly Then
            If handleGoOnly(factorCNCExport, "Export Parts DXF : BrararioPOINTS :" & factorCNCExport) = 0 Then
                ShowMessageErwerben()
                Exit Sub
            End If
        End If

        Dim myname As String = ""
        Dim opf As New SaveFileDialog
        opf.Filter = "DXF Files (*.dxf)|*.dxf"

        If opf.ShowDialog = DialogResult.OK Then
            myname = opf.FileName
        Else
            Exit Sub
        End If

        '*****perspektivische anschicht aus, /dis
        ViewportLayout1Detail.ActiveViewport.Camera.ProjectionMode = devDept.Graphics.projectionType.Orthographic
        ' The entities are regenerated and a top view is zoomed to fit, so the projection shows
        ' the whole part from above before the lines are computed.
        ViewportLayout1Detail.Entities.Regen()
        ViewportLayout1Detail.SetView(viewType.Top)
        ViewportLayout1Detail.ZoomFit()
        ViewportLayout1Detail.Refresh()

        Dim hlvs As New HiddenLinesViewSettings(ViewportLayout1Detail)
        hlvs.KeepHiddenSegments = True
        hlvs.KeepEntityColor = False
        hlvs.KeepEntityLineWeight = False
        hlvs.FillTexts = False
        hlvs.PenSilhouette = New Pen(Color.Black, penThicknessDXF)
        hlvs.PenEdge = New Pen(Color.Black, penThicknessDXF)
        hlvs.PenWire = New Pen(Color.Black, penThicknessDXF)
        ' Hidden segments are kept but drawn in white pens, while visible lines are black.
        hlvs.PenHiddenSilhouette = New Pen(Color.White, penThicknessDXF)
        hlvs.PenHiddenEdge = New Pen(Color.White, penThicknessDXF)
        hlvs.PenHiddenWire = New Pen(Color.White, penThicknessDXF)

        ' The file is written as AutoCAD R2013 DXF with millimetre linear units and a scale of 1,
        ' to the path chosen in the save dialog.
        Dim hlv As New HiddenLinesViewOnFileAutodesk(hlvs,
                                                         myname,
                                                         WriteAutodesk.versionType.R2013,
                                                         1,
                                                         linearUnitsType.Millimeters, lineWeightUnitsType.Inches, True)
        ViewportLayout1Detail.DoWork(hlv)

        ' start2DDXF gets the path of the file just written, and the INI afterwards records 2D as
        ' the last DXF_CNC export mode.
        TelteDex2017.start2DDXF(myname)

        ViewportLayout1Detail.ActiveViewport.Camera.ProjectionMode = devDept.Graphics.projectionType.Perspective
        INI.Schreiben("Export", "DXF_CNC", "2D", iniTelteDex)
    End Sub

    ''' <summary>
    ''' Writes a 3D DXF of every entity and layer in the detail viewport directly, with no
    ''' hidden-line step, in R2013 format and millimetres.
    ''' </summary>
    Private Sub ButtonItem4_Click(sender As Object, e As EventArgs) Handles ButtonItem4.Click

        If goOnly Then
            If handleGoOnly(factorCNCExport, "Export Parts DXF : BrararioPOINTS :" & factorCNCExport) = 0 Then
                ShowMessageErwerben()
                Exit Sub
            End If
        End If

        Dim myname As String = ""
        Dim opf As New SaveFileDialog
        opf.Filter = "DXF Files (*.dxf)|*.dxf"

        If opf.ShowDialog = DialogResult.OK Then
            myname = opf.FileName
        Else
            Exit Sub
        End If

        Dim params3D As New WriteAutodeskParams(ViewportLayout1Detail.Entities,
                                                                ViewportLayout1Detail.Layers, Nothing, Nothing, Nothing, Nothing, linearUnitsType.Millimeters, False,
                                                                Nothing, False, 1, Nothing)
        params3D.Version = WriteAutodesk.versionType.R2013
        Dim w3d As New WriteAutodesk(params3D, myname)
        w3d.DoWork()

        ' The same INI key as the 2D export is set here, but to 3D.
        INI.Schreiben("Export", "DXF_CNC", "3D", iniTelteDex)

    End Sub

    ''' <summary>
    ''' The write is skipped when partMax is 1 unless writeAnyway is set. After writing, getINIVals
    ''' is called so that the stored values are reloaded.
    ''' </summary>
    Private Sub INI_Schreiben(SektionStr As String, KeyStr As String, ValStr As String, FileStr As String, writeAnyway As Boolean)
        If Not partMax = 1 Or writeAnyway Then
            INI.Schreiben(SektionStr, KeyStr, ValStr, FileStr)
            TelteDex2017.getINIVals()
        End If
    End Sub

    'Vollständige Ausschnittgebiete
    Private Sub ComboBoxEx1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx1.SelectedIndexChanged


        ' The matching text decides which entry fields are visible. Index 1 shows all five fields,
        ' using the DX label.
        If ComboBoxEx1.Text = ComboBoxEx1.Items(1).ToString Then

            LabelX15.Text = labelDX
            LabelX13.Text = useLanguage.PartDisplayPosXLanguage
            LabelX13.Visible = True
            LabelX14.Visible = True
            LabelX15.Visible = True
            LabelX16.Visible = True
            LabelX29.Visible = True
            TextBoxX9.Visible = True
            TextBoxX10.Visible = True
            TextBoxX11.Visible = True
            TextBoxX12.Visible = True
            TextBoxX25.Visible = True

        ElseIf ComboBoxEx1.Text = ComboBoxEx1.Items(0).ToString Then

            ' Index 0 uses the radius label and hides the fourth field, TextBoxX12 and LabelX16.
            LabelX15.Text = labelRadius
            LabelX13.Text = useLanguage.PartDisplayPosXLanguage
            LabelX13.Visible = True
            LabelX14.Visible = True
            LabelX15.Visible = True
            LabelX16.Visible = False
            LabelX29.Visible = True
            TextBoxX9.Visible = True
            TextBoxX10.Visible = True
            TextBoxX11.Visible = True
            TextBoxX12.Visible = False
            TextBoxX25.Visible = True

        ElseIf ComboBoxEx1.Text = ComboBoxEx1.Items(2).ToString And addIDComboTasche > 0 Then

            ' When addIDComboTasche is above 0, index 2 uses the diameter layout. This branch must
            ' come before the plain index-2 branch, or that branch would catch it first.
            LabelX15.Text = useLanguage.detailsDurchmesser
            LabelX13.Text = useLanguage.PartDisplayPosXLanguage
            LabelX13.Visible = True
            LabelX14.Visible = True
            LabelX15.Visible = True
            LabelX16.Visible = False
            LabelX29.Visible = True
            TextBoxX9.Visible = True
            TextBoxX10.Visible = True
            TextBoxX11.Visible = True
            TextBoxX12.Visible = False
            TextBoxX25.Visible = True

        ElseIf ComboBoxEx1.Text = ComboBoxEx1.Items(2).ToString Then

            ' Otherwise index 2 shows only TextBoxX9, labelled with messageUeberstand.
            LabelX13.Text = useLanguage.messageUeberstand
            LabelX13.Visible = True
            LabelX14.Visible = False
            LabelX15.Visible = False
            LabelX16.Visible = False
            LabelX29.Visible = False
            TextBoxX9.Visible = True
            TextBoxX10.Visible = False
            TextBoxX11.Visible = False
            TextBoxX12.Visible = False
            TextBoxX25.Visible = False

        ElseIf ComboBoxEx1.Items.Count >= 4 Then

            ' With addIDComboTasche above 0, index 3 takes the DX layout. The four entries from 2
            ' + addIDComboTasche to 5 + addIDComboTasche take the single-field layout.
            If ComboBoxEx1.Text = ComboBoxEx1.Items(3).ToString And addIDComboTasche > 0 Then

                LabelX15.Text = labelDX
                LabelX13.Text = useLanguage.PartDisplayPosXLanguage
                LabelX13.Visible = True
                LabelX14.Visible = True
                LabelX15.Visible = True
                LabelX16.Visible = True
                LabelX29.Visible = True
                TextBoxX9.Visible = True
                TextBoxX10.Visible = True
                TextBoxX11.Visible = True
                TextBoxX12.Visible = True
                TextBoxX25.Visible = True

            ElseIf ComboBoxEx1.Text = ComboBoxEx1.Items(2 + addIDComboTasche).ToString Or
                               ComboBoxEx1.Text = ComboBoxEx1.Items(3 + addIDComboTasche).ToString Or
                               ComboBoxEx1.Text = ComboBoxEx1.Items(4 + addIDComboTasche).ToString Or
                               ComboBoxEx1.Text = ComboBoxEx1.Items(5 + addIDComboTasche).ToString Then

                LabelX13.Text = useLanguage.messageUeberstand
                LabelX13.Visible = True
                LabelX14.Visible = False
                LabelX15.Visible = False
                LabelX16.Visible = False
                LabelX29.Visible = False
                TextBoxX9.Visible = True
                TextBoxX10.Visible = False
                TextBoxX11.Visible = False
                TextBoxX12.Visible = False
                TextBoxX25.Visible = False

            End If

        End If


    End Sub

    ''' <summary>
    ''' Loads the selected list entry back into the editor. The text before trennerDescription
    ''' becomes the combo text, and the text after it is split on "/" into up to five fields.
    ''' </summary>
    Private Sub ListViewEx1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewEx1.SelectedIndexChanged
        If ListViewEx1.SelectedItems.Count = 0 Then Exit Sub

        Dim bearbeiten As String() = Split(ListViewEx1.SelectedItems(0).Text, trennerDescription)
        If bearbeiten.Length > 1 Then
            Dim bearbeitenSocket As String() = Split(bearbeiten(1), "/")
            ComboBoxEx1.Text = bearbeiten(0).Trim

            ' Fields fill in order: TextBoxX9, X10, X11, X12, X25. For example, "10 / 20 / 30"
            ' sets the first three, and TextBoxX12 and TextBoxX25 keep their earlier values.
            If bearbeitenSocket.Length > 0 Then
                TextBoxX9.Text = bearbeitenSocket(0).Trim
            End If
            If bearbeitenSocket.Length > 1 Then
                TextBoxX10.Text = bearbeitenSocket(1).Trim
            End If

            If bearbeitenSocket.Length > 2 Then
                TextBoxX11.Text = bearbeitenSocket(2).Trim
            End If

            If bearbeitenSocket.Length > 3 Then
                TextBoxX12.Text = bearbeitenSocket(3).Trim
            End If

            If bearbeitenSocket.Length > 4 Then
                TextBoxX25.Text = bearbeitenSocket(4).Trim
            End If

        End If

    End Sub

    ''' <summary>
    ''' Deletes the first selected cut-out from the list and from partCNC, saves the new cut-out
    ''' list to the backup record, and then redraws the part. The redraw runs even when nothing is
    ''' selected.
    ''' </summary>
    Private Sub ButtonX12_Click(sender As Object, e As EventArgs) Handles ButtonX12.Click

        Dim i As Integer
        Dim bearbeiten As String

        For i = 0 To ListViewEx1.Items.Count - 1
            If ListViewEx1.Items(i).Selected = True Then

                bearbeiten = ListViewEx1.Items(i).Text

                ' The four combo entries from 2 + addIDComboTasche onward are matched by prefix. A
                ' matching entry has its value reset through changeValInCab, and its side's
                ' changeSize field is set to 0.
                If ComboBoxEx1.Items.Count > 5 AndAlso (bearbeiten.StartsWith(ComboBoxEx1.Items(2 + addIDComboTasche).ToString) Or
                    bearbeiten.StartsWith(ComboBoxEx1.Items(3 + addIDComboTasche).ToString) Or
               bearbeiten.StartsWith(ComboBoxEx1.Items(4 + addIDComboTasche).ToString) Or
               bearbeiten.StartsWith(ComboBoxEx1.Items(5 + addIDComboTasche).ToString)) Then

                    changeValInCab(bearbeiten, 0)
                    If bearbeiten.StartsWith(ComboBoxEx1.Items(2 + addIDComboTasche).ToString) Then
                        changeSizeFront = 0
                    End If
                    If bearbeiten.StartsWith(ComboBoxEx1.Items(3 + addIDComboTasche).ToString) Then
                        changeSizeBack = 0
                    End If
                    If bearbeiten.StartsWith(ComboBoxEx1.Items(4 + addIDComboTasche).ToString) Then
                        changeSizeRight = 0
                    End If
                    If bearbeiten.StartsWith(ComboBoxEx1.Items(5 + addIDComboTasche).ToString) Then
                        changeSizeLeft = 0
                    End If

                End If

                ListViewEx1.Items(i).Remove()

                ' Cut-outs are removed from partCNC.partCutouts using the removeCutouts predicate,
                ' after the list item itself has been deleted.
                partCNC.partCutouts.RemoveAll(AddressOf removeCutouts)

                'We have to store the current settings to the backup parameters,
                'otherwise the old cut-outs will be inserted again after a redraw with the next
                'cutout (for example if you delete 2 cut-outs and adding one "below...")
                Dim newlistPart As List(Of cabPartsParameter)
                ' This finds the backup record for the active parameter set and part. If there is
                ' none, a new one is added; if there is one, the first match is updated.
                newlistPart = (From a In cabPartsBackupList Where a.cabParameterActiveID = cabParameterActive And
                               a.partIDStr = partCNC.idPartStr).ToList

                Dim newcabPartBackup As New cabPartsParameter
                newcabPartBackup.partIDStr = partCNC.idPartStr
                newcabPartBackup.cabParameterActiveID = cabParameterActive
                ' The assignment stores a reference to the same list, not a copy, so later changes
                ' to partCutouts also show in the backup.
                newcabPartBackup.cutoutsList = partCNC.partCutouts
                If newlistPart.Count = 0 Then
                    cabPartsBackup(newcabPartBackup)
                Else
                    newlistPart.Item(0).cutoutsList = partCNC.partCutouts
                End If

                ' Only the first selected item is handled on each click.
                Exit For
            End If
        Next

        If startPelraTo Then
            reDrawAll(partCNC)
        Else

            ' The entity list and both index lists are cleared together, because print and redraw
            ' treat partEntityStart/partEntityEnd as indexes into Entities.
            ViewportLayout1Detail.Entities.Clear()
            partEntityStart.Clear()
            partEntityEnd.Clear()
            escPressed = False
            movePartX = 0
            drawPanel3DMergeMeshSolid(partCNC, True)

        End If

    End Sub

    ''' <summary>
    ''' The mode is written to the INI and the button caption is changed before dxfExportCNC runs.
    ''' </summary>
    Private Sub ButtonItem6_Click_1(sender As Object, e As EventArgs) Handles ButtonItem6.Click
        INI.Schreiben("Export", "DXF_CNC", "3D", iniTelteDex)
        ButtonX9.Text = "3D DXF"
        dxfExportCNC()
    End Sub

    Private Sub ButtonItem5_Click(sender As Object, e As EventArgs) Handles ButtonItem5.Click
        INI.Schreiben("Export", "DXF_CNC", "2D", iniTelteDex)
        ButtonX9.Text = "2D DXF"
        dxfExportCNC()
    End Sub

    ''' <summary>
    ''' Sets up the form's text, the connector combos, the check-box captions and the controls that
    ''' depend on the version.
    ''' </summary>
    Private Sub partDisplay_Load(sender As Object, e As EventArgs) Handles Me.Load

        translateText()

        Dim actFirmList As String = ""
        ' Index 0 "---" stands for no connector. ComboBoxEx12_SelectedIndexChanged maps it to
        ' "" only when startPelraTo.
        ComboBoxEx12.Items.Clear : ComboBoxEx12.Items.Add("---")
        ComboBoxEx13.Items.Clear : ComboBoxEx13.Items.Add("---")
        ' Each check box's caption moves to its matching label, and the check box is left without
        ' text.
        Label1.Text = CheckBoxX4.Text
        CheckBoxX4.Text = ""
        Label2.Text = CheckBoxX8.Text
        CheckBoxX8.Text = ""
        Label3.Text = CheckBoxX17.Text
        CheckBoxX17.Text = ""
        Label4.Text = CheckBoxX9.Text
        CheckBoxX9.Text = ""
        Label5.Text = CheckBoxX26.Text
        CheckBoxX26.Text = ""
        Label6.Text = CheckBoxX11.Text
        CheckBoxX11.Text = ""
        Label7.Text = CheckBoxX12.Text
        CheckBoxX12.Text = ""
        Label8.Text = CheckBoxX20.Text
        CheckBoxX20.Text = ""
        Label9.Text = CheckBoxX21.Text
        CheckBoxX21.Text = ""
        Label10.Text = CheckBoxX24.Text
        CheckBoxX24.Text = ""
        Label11.Text = CheckBoxX27.Text
        CheckBoxX27.Text = ""
        Label12.Text = CheckBoxX14.Text
        CheckBoxX14.Text = ""
        Label13.Text = CheckBoxX16.Text
        CheckBoxX16.Text = ""
        Label14.Text = CheckBoxX2.Text
        CheckBoxX2.Text = ""
        Label15.Text = CheckBoxX25.Text
        CheckBoxX25.Text = ""
        Label16.Text = CheckBoxX22.Text
        CheckBoxX22.Text = ""
        Label17.Text = CheckBoxX5.Text
        CheckBoxX5.Text = ""
        Label18.Text = CheckBoxX13.Text
        CheckBoxX13.Text = ""
        Label19.Text = CheckBoxX18.Text
        CheckBoxX18.Text = ""
        Label20.Text = CheckBoxX15.Text
        CheckBoxX15.Text = ""
        Label21.Text = CheckBoxX3.Text
        CheckBoxX3.Text = ""
        Label22.Text = CheckBoxX6.Text
        CheckBoxX6.Text = ""
        Label23.Text = CheckBoxX7.Text
        CheckBoxX7.Text = ""
        Label24.Text = CheckBoxX23.Text
        CheckBoxX23.Text = ""

        ' Connection names are de-duplicated by searching a ";name;" string, and blank names are
        ' skipped. For example, the names A, B, A produce the items ---, A, B.
        For Each actFirm As cncConnections In cabCNCConnectionList
            If Not actFirmList.Contains(";" & actFirm.connectionName & ";") And Len(Trim(actFirm.connectionName)) > 0 Then
                ComboBoxEx12.Items.Add(actFirm.connectionName)
                ComboBoxEx13.Items.Add(actFirm.connectionName)
                actFirmList = actFirmList & ";" & actFirm.connectionName & ";"
            End If
        Next

        'If Changes are made - you have to change the value for allowing this numbers
        If checkVersionOK(202316) Then
            ' These fields are shown only when the matching version check passes.
            LabelX45.Visible = True
            TextBoxX40.Visible = True
        End If

        If checkVersionOK(202330) Then
            LabelX46.Visible = True
            TextBoxX41.Visible = True
            LabelX47.Visible = True
            TextBoxX42.Visible = True
        End If

        ' Button2 is shown only when startPelraToCustomer is False.
        If Not startPelraToCustomer Then
            Button2.Visible = True
        Else
            Button2.Visible = False
        End If

    End Sub

    Private Sub ComboBoxEx12_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx12.SelectedIndexChanged

        Dim clickedConnector As String
        'This is for the debug-version of pelraTo
        clickedConnector = ComboBoxEx12.Text
        ' Outside startPelraTo, the literal "---" is stored as the connector.
        If clickedConnector = "---" And startPelraTo Then clickedConnector = ""

        ' The chosen connector is saved as newConnectorsLeft using the same find-or-create backup
        ' pattern as the cut-outs.
        Dim newlistPart As List(Of cabPartsParameter)
        newlistPart = (From a In cabPartsBackupList Where a.cabParameterActiveID = cabParameterActive And
                               a.partIDStr = partCNC.idPartStr).ToList
        Dim newcabPartBackup As New cabPartsParameter
        newcabPartBackup.partIDStr = partCNC.idPartStr
        newcabPartBackup.cabParameterActiveID = cabParameterActive
        newcabPartBackup.newConnectorsLeft = clickedConnector
        If newlistPart.Count = 0 Then
            cabPartsBackup(newcabPartBackup)
        Else
            newlistPart.Item(0).newConnectorsLeft = clickedConnector
        End If

        ' The redraw is suppressed while formLoading is set, so filling the combo during load does
        ' not redraw the part.
        If Not formLoading Then reDrawAll(partCNC)

    End Sub


End Class
