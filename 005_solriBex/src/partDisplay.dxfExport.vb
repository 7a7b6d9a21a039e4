' Exports the part shown in the detail viewport and drives several controls of the part detail
' form. dxfExportCNC reads the INI key Export/DXF_CNC to choose the output: a hidden-line top view
' as 2D DXF, an STL, a STEP file, or a DXF of every viewport entity. ButtonX8 sends a fixed DXF
' file to an external 2D CAD program and reads it back on a second click. writeDXFHeader and
' writeDXFEnd frame a hand-written entity section and must be called in that order around it. The
' material combo boxes store their indices in shared fields and call drawTexture, which fills five
' preview picture boxes; closing the form saves the part list name into the backup list.
Imports RestSharp
Imports Newtonsoft.Json
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports System.IO

Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

#Region "2D DXF Import/Export"


    ''' <summary>
    ''' 2D DXF Export
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dxfExportCNC()

        ' When goOnly is set, handleGoOnly decides whether this export may run; a result of 0
        ' shows the message and stops before any dialog opens.
        If goOnly = True Then
            If handleGoOnly(factorCNCExport, "Export Parts DXF : BrararioPOINTS :" & factorCNCExport) = 0 Then
                ShowMessageErwerben()
                Exit Sub
            End If
        End If

        ' FileName stays empty when the dialog is cancelled, so the extension test below skips
        ' every branch and nothing is written.
        Dim FileName As String = ""
        Dim SaveFileDialogDXFCNC As New SaveFileDialog
        SaveFileDialogDXFCNC.Filter = "DXF Files (*.dxf)|*.dxf"
        If SaveFileDialogDXFCNC.ShowDialog() = DialogResult.OK Then
            FileName = SaveFileDialogDXFCNC.FileName
        End If
        ' Every branch below works on this one path and only changes the extension for STL and
        ' STEP. The INI value is read again for each test, so an empty or unknown value falls
        ' through all three to the full DXF write at the end.
        If FileName <> "" And FileName.ToLower.EndsWith(".dxf") Then

            'DXF 2D ?
            If INI.Lesen("Export", "DXF_CNC", iniTelteDex) = "2D" Then

                ' The hidden-line output is computed from the current view, so the camera is first
                ' made orthographic, looking from the top, and zoomed to fit. That gives a flat
                ' outline at scale 1 instead of a perspective picture.
                ViewportLayout1Detail.ActiveViewport.Camera.ProjectionMode = projectionType.Orthographic
                ViewportLayout1Detail.Entities.Regen()
                ViewportLayout1Detail.SetView(viewType.Top)
                ViewportLayout1Detail.ZoomFit()
                ViewportLayout1Detail.Refresh()

                ' Visible silhouettes, edges and wires use black pens and hidden ones use white
                ' pens, all penThicknessDXF wide. Hidden segments are kept in the file but drawn
                ' in white. The file is a 2010-version DXF at scale 1 with millimetre units for
                ' both length and line weight.
                Dim HiddenLine As HiddenLinesView = New HiddenLinesViewOnFileAutodesk(
                        New HiddenLinesViewSettings(ViewportLayout1Detail) With {
                .KeepHiddenSegments = True,
                .KeepEntityColor = False,
                .KeepEntityLineWeight = False,
                .FillTexts = False,
                    .PenSilhouette = New Pen(Color.Black, penThicknessDXF),
                    .PenEdge = New Pen(Color.Black, penThicknessDXF),
                    .PenWire = New Pen(Color.Black, penThicknessDXF),
                    .PenHiddenSilhouette = New Pen(Color.White, penThicknessDXF),
                    .PenHiddenEdge = New Pen(Color.White, penThicknessDXF),
                    .PenHiddenWire = New Pen(Color.White, penThicknessDXF)
                },
                   FileName, WriteAutodesk.versionType.AutoCAD2010, 1, linearUnitsType.Millimeters, lineWeightUnitsType.Millimeters, True)

                ' DoWork runs the hidden-line computation and writes FileName. Only after that is
                ' the finished file passed to TelteDex2017.start2DDXF.
                ViewportLayout1Detail.DoWork(HiddenLine)
                TelteDex2017.start2DDXF(FileName)

                ' The camera is switched back to perspective whatever mode it had before the
                ' export, and the method then exits so the full DXF write at the end does not
                ' overwrite the file.
                ViewportLayout1Detail.ActiveViewport.Camera.ProjectionMode = projectionType.Perspective
                Exit Sub
            End If

            'STL ?
            If INI.Lesen("Export", "DXF_CNC", iniTelteDex) = "STL" Then
                Dim Parts As List(Of Entity) = New List(Of Entity)
                Parts.Add(ViewportLayout1Detail.Entities.Item(idTopView))

                'alle andren unsichtbar
                Dim ix As Integer
                ' Every entity except the one at index idTopView is hidden, so only that top view
                ' stays visible for the STL writer. They are not made visible again here.
                For ix = 0 To ViewportLayout1Detail.Entities.Count - 1
                    If ix <> idTopView Then
                        ViewportLayout1Detail.Entities.Item(ix).Visible = False
                    End If

                Next

                ' The STL is written next to the chosen name with its extension changed, e.g.
                ' part.dxf becomes part.stl.
                Call New WriteSTL(ViewportLayout1Detail, Path.ChangeExtension(FileName, ".stl"), False, False).DoWork()
                Exit Sub
            End If

            'STEP ?
            If INI.Lesen("Export", "DXF_CNC", iniTelteDex) = "STEP" Then
                ' export solid geometry in the default STEP format (AP214)
                Call New WriteSTEP(ViewportLayout1Detail, Path.ChangeExtension(FileName, ".stp"), False).DoWork()
                ' Each special branch exits here so the generic DXF write below runs only when the
                ' INI value is none of 2D, STL or STEP.
                Exit Sub
            End If

            ' The fallback writes all viewport entities and layers unchanged, with no hidden-line
            ' processing, in millimetres.
            Dim p As devDept.Eyeshot.Translators.WriteAutodeskParams

            p = New devDept.Eyeshot.Translators.WriteAutodeskParams(ViewportLayout1Detail.Entities,
             ViewportLayout1Detail.Layers,
              Nothing,
              Nothing,
              Nothing,
              Nothing,
              linearUnitsType.Millimeters)

            p.Version = devDept.Eyeshot.Translators.WriteAutodesk.versionType.AutoCAD2018
            Call New devDept.Eyeshot.Translators.WriteAutodesk(p, FileName).DoWork()

        End If

    End Sub

#End Region

    ''' <summary>
    ''' ESC Key
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ViewportLayout1Detail_KeyDown(sender As Object, e As KeyEventArgs) Handles ViewportLayout1Detail.KeyDown
        ' CStr of a Keys value in Visual Basic gives its number, and 27 is Keys.Escape. KeyData
        ' includes the modifier bits, so Shift+Esc or Ctrl+Esc gives a different number and does
        ' not set escPressed.
        If CStr(e.KeyData) = "27" Then
            escPressed = True
        End If
    End Sub

    ''' <summary>
    ''' Selection Rectangle or Item for Dimension, Text or PMI
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ViewportLayout1Detail_SelectionChanged(sender As Object, e As devDept.Eyeshot.Environment.SelectionChangedEventArgs) Handles ViewportLayout1Detail.SelectionChanged

        If e.AddedItems.Count = 1 Then
            Dim selEntity = e.AddedItems.First

        End If

    End Sub

    Private Sub ButtonX7_Click(sender As Object, e As EventArgs) Handles ButtonX7.Click
        ' With no part loaded there is nothing to convert, so only the text box is cleared.
        If partCNC Is Nothing Then
            TextBoxX13.Text = ""
            Exit Sub
        End If
        ' Wall parts reset state instead of reading geometry. The wall polygon and the active
        ' cabinet's counter lists are cleared, and the wall origin is zeroed for every cabinet
        ' from 0 to maxCab inclusive, so cabParameterList must hold at least maxCab + 1 entries.
        If partCNC.partName.Contains(nameWall) Then

            cabWallPolygon.Clear()
            cabParameterList(cabParameterActive).cabCounterCrossections.Clear()
            cabParameterList(cabParameterActive).cabCounterPolygon.Clear()

            For i As Integer = 0 To maxCab
                cabParameterList(i).cabWallOrigin.x = 0
                cabParameterList(i).cabWallOrigin.y = 0
                cabParameterList(i).cabWallOrigin.z = 0
                cabParameterList(i).cabWallOrigin.edgePosition = "0"
            Next
            Exit Sub
        End If

        TextBoxX13.Text = ""

        Dim yPos As Integer = 0
        ' The last entity added to the viewport is taken as the outline and passed to
        ' fillPolygonDXF with a starting yPos of 0.
        Dim poly = ViewportLayout1Detail.Entities.Last

        fillPolygonDXF(poly, yPos)


        ' Entfernen der Outlines, die nicht mehr bereinigt werden -> Loeschen in cabinetDraw
        Try

            ' The active part's cutouts are cleared after the outline is taken over. Any exception
            ' is swallowed, for example a part index outside cabPartList, so the click still
            ' finishes quietly.
            cabParameterList(cabParameterActive).cabPartList(partCNC.idPartprop).partCutouts.Clear()

        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Eyeshot CAD Import
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonX8_Click(sender As Object, e As EventArgs) Handles ButtonX8.Click

        ' With no CAD executable configured, or the file no longer present, the user is told and
        ' may pick one. The choice is stored in the INI section CAD under key 2DEXE, in TextBoxX22
        ' and in tc2DCAD_EXE, so later clicks skip this prompt.
        If File.Exists(tc2DCAD_EXE) = False Or tc2DCAD_EXE = "" Then

            'FORM2D
            TelteDex2017.showMsgTelteDex(useLanguage.cad2DMissing + vbCrLf + useLanguage.cad2DDownload, "2D CAD", True, useLanguage.cad2DLink, "https://qcad.org")

            Dim DlgSave As New OpenFileDialog()


            ' For an empty path the initial directory stays empty, because GetDirectoryName is
            ' only called on a non-empty value.
            DlgSave.InitialDirectory = If(tc2DCAD_EXE <> "", Path.GetDirectoryName(tc2DCAD_EXE), tc2DCAD_EXE)
            DlgSave.Filter = "EXE (*.EXE)|*.EXE"

            If DlgSave.ShowDialog() = DialogResult.OK Then
                TextBoxX22.Text = DlgSave.FileName


                INI.Schreiben("CAD", "2DEXE", TextBoxX22.Text, iniTelteDex)

                tc2DCAD_EXE = TextBoxX22.Text

            End If

        End If

        Dim strProg As String = tc2DCAD_EXE
        ' The exchange file is always 3DG.dxf in the application startup folder; the external
        ' program edits it and importDXF reads it back.
        Dim strDatei As String = Application.StartupPath + "\3DG.dxf"
        If File.Exists(strProg) Then
            ' The button caption holds the state of a two-click exchange. The first click, with
            ' caption CAD, starts the program without waiting and changes the caption. The next
            ' click imports the file, restores the caption and redraws the cabinet. If the
            ' executable is still missing, neither step runs.
            If ButtonX8.Text = "CAD" Then
                ' The file path is wrapped in quotes so a startup folder with spaces reaches the
                ' program as one argument.
                Dim module1 As Long = Shell(strProg & " """ & strDatei & """", AppWinStyle.NormalFocus)
                ButtonX8.Text = "Import 3DG.DXF"
            Else

                importDXF(strDatei)
                ButtonX8.Text = "CAD"
                drawCabinet()
            End If


        End If

    End Sub

    ''' <summary>
    ''' Export Header for DXF File Structure
    ''' </summary>
    ''' <param name="w"></param>
    ''' <remarks></remarks>
    Private Sub writeDXFHeader(ByVal w As System.IO.StreamWriter)
        ' DXF is written as pairs of lines, a group code then its value. This writes an empty
        ' HEADER section and opens ENTITIES, which stays open until writeDXFEnd closes it. Entity
        ' records must be written between the two calls.
        w.WriteLine("0")
        w.WriteLine("SECTION")
        w.WriteLine("2")
        w.WriteLine("HEADER")
        w.WriteLine("0")
        w.WriteLine("ENDSEC")
        w.WriteLine("0")
        w.WriteLine("SECTION")
        w.WriteLine("2")
        w.WriteLine("ENTITIES")
    End Sub

    ''' <summary>
    ''' Export End for DXF File Structure
    ''' </summary>
    ''' <param name="w"></param>
    ''' <remarks></remarks>
    Private Sub writeDXFEnd(ByVal w As System.IO.StreamWriter)
        ' Closes the ENTITIES section opened by writeDXFHeader, adds an OBJECTS section with fixed
        ' group pairs, and ends the file with EOF, again as code/value line pairs.
        w.WriteLine("0")
        w.WriteLine("ENDSEC")
        w.WriteLine("0")
        w.WriteLine("SECTION")
        w.WriteLine("2")
        w.WriteLine("OBJECTS")
        w.WriteLine("3")
        w.WriteLine("QCAD_OBJECTS")
        w.WriteLine("350")
        w.WriteLine("79")
        w.WriteLine("0")
        w.WriteLine("ENDSEC")
        w.WriteLine("0")
        w.WriteLine("EOF")
    End Sub

    ''' <summary>
    ''' Save Backup File for Aktivating and deaktivating Part List Name.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub partDisplay_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Dim cabPartsBackupFilteraktive As List(Of cabPartsParameter)

        ' The name from TextBoxX40 is saved only when that box is enabled and a part is loaded.
        ' Backups are keyed by the active cabinet index together with the part ID string.
        If TextBoxX40.Enabled = True And partCNC IsNot Nothing Then
            cabPartsBackupFilteraktive = cabPartsBackupList.Where(Function(b) b.cabParameterActiveID = cabParameterActive And b.partIDStr = partCNC.idPartStr).ToList
            Dim cabPartsBackupSave As New cabPartsParameter
            cabPartsBackupSave.partIDStr = partCNC.idPartStr
            cabPartsBackupSave.cabParameterActiveID = cabParameterActive
            cabPartsBackupSave.newPartListFullName = TextBoxX40.Text

            ' With no backup yet for this cabinet and part, a new record is added through
            ' cabPartsBackup. Otherwise only the first match gets the new name, so any further
            ' duplicates keep their old name.
            If cabPartsBackupFilteraktive.Count = 0 Then
                cabPartsBackup(cabPartsBackupSave)
            Else
                cabPartsBackupFilteraktive.Item(0).newPartListFullName = TextBoxX40.Text
            End If
        End If

        ' The cabinet is redrawn on every close, whether or not a name was saved.
        TelteDex2017.drawCabinetLocal(0)

    End Sub

    ''' <summary>
    ''' Material Data visible
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckBoxX10_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX10.CheckedChanged
        ' Shows or hides every entity whose material name is exactly MatKante, following the check
        ' box.
        For Each e1 As Entity In ViewportLayout1Detail.Entities
            If e1.MaterialName = "MatKante" Then
                e1.Visible = CheckBoxX10.Checked
            End If
        Next
        ' Regen rebuilds the entities' graphics after the visibility change, and Invalidate makes
        ' the viewport repaint with them.
        ViewportLayout1Detail.Entities.Regen()
        ViewportLayout1Detail.Invalidate()
    End Sub

    ''' <summary>
    ''' Add Part Add to Part List Array
    ''' </summary>
    ''' <remarks></remarks>
    Sub addPartToList()

    End Sub

    Private Sub ComboBoxEx2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx2.SelectedIndexChanged
        ' Each of these handlers stores its combo box index in a shared field (-1 when nothing is
        ' selected) and then redraws all previews. drawTexture itself reads the combo box texts,
        ' not these fields.
        materialSelected = ComboBoxEx2.SelectedIndex
        drawTexture()
    End Sub

    Private Sub ComboBoxEx3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx3.SelectedIndexChanged
        veneerOutsideSelected = ComboBoxEx3.SelectedIndex
        drawTexture()
    End Sub

    Private Sub ComboBoxEx6_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx6.SelectedIndexChanged
        surfaceOutsideSelected = ComboBoxEx6.SelectedIndex
        drawTexture()
    End Sub

    Private Sub ComboBoxEx8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx8.SelectedIndexChanged
        edgeFrontSelected = ComboBoxEx8.SelectedIndex
        drawTexture()
    End Sub

    Private Sub ComboBoxEx7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx7.SelectedIndexChanged
        edgeBackSelected = ComboBoxEx7.SelectedIndex
        drawTexture()
    End Sub

    Private Sub ComboBoxEx9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx9.SelectedIndexChanged
        edgeLeftSelected = ComboBoxEx9.SelectedIndex
        drawTexture()
    End Sub

    Private Sub ComboBoxEx10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx10.SelectedIndexChanged
        edgeRightSelected = ComboBoxEx10.SelectedIndex
        drawTexture()
    End Sub

    Private Sub drawTexture()
        Dim selection As New PartMaterialChoice
        ' Images loaded with Image.FromFile keep their file open until disposed, so the old
        ' previews are released before new ones are loaded.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        If PictureBox2.Image IsNot Nothing Then PictureBox2.Image.Dispose()
        If PictureBox3.Image IsNot Nothing Then PictureBox3.Image.Dispose()
        If PictureBox4.Image IsNot Nothing Then PictureBox4.Image.Dispose()
        If PictureBox5.Image IsNot Nothing Then PictureBox5.Image.Dispose()
        PictureBox1.Image = Nothing
        PictureBox2.Image = Nothing
        PictureBox3.Image = Nothing
        PictureBox4.Image = Nothing
        PictureBox5.Image = Nothing
        PictureBox1.Image = Nothing

        ' Each combo text is split at trennerDescription, and the PartMaterialChoice match methods
        ' use the resulting arrays. For example, a text made of a name, the separator and a
        ' description gives two elements, the name being element 0.
        selection.board = Split(ComboBoxEx2.Text, trennerDescription)
        selection.board(0).Trim()
        selection.veneerInside = Split(ComboBoxEx3.Text, trennerDescription)
        selection.veneerInside(0).Trim()
        selection.veneerOutside = Split(ComboBoxEx4.Text, trennerDescription)
        selection.veneerOutside(0).Trim()

        selection.surfaceInside = Split(ComboBoxEx6.Text, trennerDescription)
        selection.surfaceInside(0).Trim()
        selection.surfaceOutside = Split(ComboBoxEx5.Text, trennerDescription)
        selection.surfaceOutside(0).Trim()

        selection.edgeFront = Split(ComboBoxEx8.Text, trennerDescription)
        selection.edgeFront(0).Trim(" "c)
        selection.edgeBack = Split(ComboBoxEx7.Text, trennerDescription)
        selection.edgeBack(0).Trim()
        selection.edgeLeft = Split(ComboBoxEx9.Text, trennerDescription)
        selection.edgeLeft(0).Trim()
        selection.edgeRight = Split(ComboBoxEx10.Text, trennerDescription)
        selection.edgeRight(0).Trim()


        ' Each list is filtered with the matching predicate of the selection. Only the first hit
        ' of each list is used below, so if a name matches several entries, list order decides
        ' which one is shown.
        Dim Materials = cabPanelList.Where(AddressOf selection.matchesBoard).ToList
        Dim SurfacesInsideSelect = cabSurfaceList.Where(AddressOf selection.matchesSurfaceInside).ToList
        Dim SurfacesOutsideSelect = cabSurfaceList.Where(AddressOf selection.matchesSurfaceOutside).ToList
        Dim VeneersInsideSelect = cabVeneerList.Where(AddressOf selection.matchesVeneerInside).ToList
        Dim VeneersOutsideSelect = cabVeneerList.Where(AddressOf selection.matchesVeneerOutside).ToList

        Dim EdgesInsideSelect = cabEdgeList.Where(AddressOf selection.matchesEdgeLeft).ToList
        Dim EdgesTopSelect = cabEdgeList.Where(AddressOf selection.matchesEdgeRight).ToList
        Dim EdgesBackSelect = cabEdgeList.Where(AddressOf selection.matchesEdgeBack).ToList
        Dim EdgesFrontSelect = cabEdgeList.Where(AddressOf selection.matchesEdgeFront).ToList
        Dim isSurface As Boolean = True
        Dim isVeneer As Boolean = True

        'Kann man sicher vereinfachen aber das Geschraeube ist zu gross und wichtig
        If SurfacesInsideSelect.Count = 0 Then
            isSurface = False
        Else
            If SurfacesInsideSelect.Item(0).surfaceName = "" Then
                isSurface = False
            End If
        End If
        If VeneersInsideSelect.Count = 0 Then
            isVeneer = False
        Else
            If VeneersInsideSelect.Item(0).veneerName = "" Then
                isVeneer = False
            End If
        End If

        ' PictureBox1 shows the first layer that is present, in this order: inside surface, inside
        ' veneer, board panel. Example: with no matching surface but a named inside veneer,
        ' isSurface is False and isVeneer is True, so the veneer is shown. With no board match
        ' either, the box is left as it is.
        If isSurface Then
            'Oberflaeche
            If SurfacesInsideSelect.Item(0).surfaceTexture <> "" And File.Exists(TelteDex2017.texturPath + "\" + SurfacesInsideSelect.Item(0).surfaceTexture) Then
                PictureBox1.Image = System.Drawing.Image.FromFile((TelteDex2017.texturPath + "\" + SurfacesInsideSelect.Item(0).surfaceTexture).Replace("\"c, IO.Path.DirectorySeparatorChar))
            Else
                PictureBox1.BackColor = SurfacesInsideSelect.Item(0).surfaceRGB
            End If

        Else
            If isVeneer Then
                'Fournier
                If VeneersInsideSelect.Item(0).veneerTexture <> "" And File.Exists(TelteDex2017.texturPath + "\" + VeneersInsideSelect.Item(0).veneerTexture) Then
                    PictureBox1.Image = System.Drawing.Image.FromFile((TelteDex2017.texturPath + "\" + VeneersInsideSelect.Item(0).veneerTexture).Replace("\"c, IO.Path.DirectorySeparatorChar))
                Else
                    PictureBox1.BackColor = VeneersInsideSelect.Item(0).veneerRGB
                End If
            Else
                'Material
                If Materials.Count <> 0 Then
                    If Materials.Item(0).panelTexture <> "" And File.Exists(TelteDex2017.texturPath + "\" + Materials.Item(0).panelTexture) Then
                        PictureBox1.Image = System.Drawing.Image.FromFile((TelteDex2017.texturPath + "\" + Materials.Item(0).panelTexture).Replace("\"c, IO.Path.DirectorySeparatorChar))
                    Else
                        PictureBox1.BackColor = Materials.Item(0).panelRGB
                    End If

                End If

            End If
        End If

        ' PictureBox4 shows the edge chosen in ComboBoxEx10 (matchesEdgeRight), with the same
        ' texture-or-colour rule as the panel preview.
        Dim isEdgeTop As Boolean = True
        If EdgesTopSelect.Count = 0 Then
            isEdgeTop = False
        Else
            If EdgesTopSelect.Item(0).edgeName = "" Then
                isEdgeTop = False
            End If
        End If
        If isEdgeTop Then
            'Oberflaeche
            If EdgesTopSelect.Item(0).edgeTexture <> "" And
                        File.Exists(TelteDex2017.texturPath + "\" + EdgesTopSelect.Item(0).edgeTexture) Then
                PictureBox4.Image = System.Drawing.Image.FromFile((TelteDex2017.texturPath + "\" + EdgesTopSelect.Item(0).edgeTexture).Replace("\"c, IO.Path.DirectorySeparatorChar))
            Else
                PictureBox4.BackColor = EdgesTopSelect.Item(0).edgeRGB
            End If

        End If

        ' PictureBox5 shows the edge chosen in ComboBoxEx9 (matchesEdgeLeft).
        Dim isEdgeBottom As Boolean = True
        If EdgesInsideSelect.Count = 0 Then
            isEdgeBottom = False
        Else
            If EdgesInsideSelect.Item(0).edgeName = "" Then
                isEdgeBottom = False
            End If
        End If
        If isEdgeBottom Then
            'Quader
            If EdgesInsideSelect.Item(0).edgeTexture <> "" And
                        File.Exists(TelteDex2017.texturPath + "\" + EdgesInsideSelect.Item(0).edgeTexture) Then
                PictureBox5.Image = System.Drawing.Image.FromFile((TelteDex2017.texturPath + "\" + EdgesInsideSelect.Item(0).edgeTexture).Replace("\"c, IO.Path.DirectorySeparatorChar))
            Else
                PictureBox5.BackColor = EdgesInsideSelect.Item(0).edgeRGB
            End If
        End If

        ' PictureBox2 shows the edge chosen in ComboBoxEx7 (matchesEdgeBack).
        Dim isEdgeRight As Boolean = True
        If EdgesBackSelect.Count = 0 Then
            isEdgeRight = False
        Else
            If EdgesBackSelect.Item(0).edgeName = "" Then
                isEdgeRight = False
            End If
        End If

        If isEdgeRight Then
            'Rechts
            If EdgesBackSelect.Item(0).edgeTexture <> "" And
                        File.Exists(TelteDex2017.texturPath + "\" + EdgesBackSelect.Item(0).edgeTexture) Then
                PictureBox2.Image = System.Drawing.Image.FromFile((TelteDex2017.texturPath + "\" + EdgesBackSelect.Item(0).edgeTexture).Replace("\"c, IO.Path.DirectorySeparatorChar))
            Else
                PictureBox2.BackColor = EdgesBackSelect.Item(0).edgeRGB
            End If
        End If

        ' PictureBox3 shows the edge chosen in ComboBoxEx8 (matchesEdgeFront).
        Dim isEdgeFront As Boolean = True
        If EdgesFrontSelect.Count = 0 Then
            isEdgeFront = False
        Else
            If EdgesFrontSelect.Item(0).edgeName = "" Then
                isEdgeFront = False
            End If
        End If
        If isEdgeFront Then
            'Vorne
            If EdgesFrontSelect.Item(0).edgeTexture <> "" And
                        File.Exists(TelteDex2017.texturPath + "\" + EdgesFrontSelect.Item(0).edgeTexture) Then
                PictureBox3.Image = System.Drawing.Image.FromFile((TelteDex2017.texturPath + "\" + EdgesFrontSelect.Item(0).edgeTexture).Replace("\"c, IO.Path.DirectorySeparatorChar))
            Else
                PictureBox3.BackColor = EdgesFrontSelect.Item(0).edgeRGB
            End If
        End If
    End Sub

    Private Sub ComboBoxEx11_SelectedIndexChanged(sender As Object, e As EventArgs)
        fillMaterialData()
    End Sub

    Private Sub fillMaterialData()

    End Sub

    Private Sub ComboBoxEx11_TextChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub ButtonItem7_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub ButtonItem6_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub ComboBoxEx4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx4.SelectedIndexChanged
    End Sub

    Private Sub ComboBoxEx5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx5.SelectedIndexChanged
    End Sub
End Class
