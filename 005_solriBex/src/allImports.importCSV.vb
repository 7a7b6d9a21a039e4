' Imports panel, veneer, surface and edge records from a semicolon-separated CSV into the shared
' material lists, and optionally a second CSV of material sets that link those records by name. A
' non-empty ImportPanelCSV/fileToImport INI entry hands the whole job to importPanelsCSV instead.
' Otherwise the current material file is first copied to a _bak backup, then each data row is
' dispatched on its first column to replace, add or delete records by name. After the rows are
' read the lists are saved, reloaded and Materialset.fillAll refreshes them. When startPelraTo is
' set, the user may then pick a set file, which rebuilds cabMaterialsetList from the freshly
' reloaded lists before saving again and redrawing the viewport.
Imports System.IO

Partial Module allImports

    Public Sub importCSV()
        ' The INI route returns before the backup and file dialog, so none of the steps below run
        ' when fileToImport holds any text.
        If INI.Lesen("ImportPanelCSV", "fileToImport", iniTelteDex) <> "" Then
            importPanelsCSV()
            Exit Sub
        End If
        Dim file2Read As StreamReader
        Dim lineIn As String
        Dim arrLineInSplitted() As String
        Dim iCounter As Integer
        'Csv structure 
        '1 Kantenfarbe
        '2 Deckfurnier
        '3 Deckfolie
        '4 Abdeckplatte
        '5 Pressplatte

        Dim intNameField As Integer = 2
        ' Column indexes are zero-based positions in the split row; index 0 is the row type, so
        ' the numbered list above matches the value found in column 0, not a field position.
        Dim intDescField As Integer = 3
        Dim intThicknessField As Integer = 4
        Dim intPricePerQMField As Integer = 5
        Dim intDensityField As Integer = 6
        Dim intIsRotateableField As Integer = 7
        Dim intRawLengthField As Integer = 8
        Dim intRawWidthField As Integer = 9
        Dim intTextureField As Integer = 10
        Dim intColorField As Integer = 11
        Dim intMinWidth As Integer = 13
        Dim intMaxWidth As Integer = 14
        Dim intPricePerUnitField As Integer = 15
        Dim intOrderMatField As Integer = 16
        ' These two indexes are variables, not constants, because a 14-field row moves them to 13
        ' and 14 further down.
        Dim intAlsaViaTagField As Integer = 17
        Dim intFormatCNC As Integer = 18

        ' Any earlier backup is deleted first; a failure to delete is caught and ignored, so the
        ' copy below still runs.
        If File.Exists(materialPathName + "\" + Replace(materialFileName, ".tcMAT", "_bak.tcMAT")) Then
            Try
                FileSystem.Kill(materialPathName + "\" + Replace(materialFileName, ".tcMAT", "_bak.tcMAT"))
            Catch ex As Exception

            End Try

        End If
        Dim doneBefore As Boolean
        ' The backup is written before the file dialog opens, so it is refreshed even when the
        ' user then cancels the import.
        FileSystem.FileCopy(materialPathName + "\" + materialFileName, materialPathName + "\" + Replace(materialFileName, ".tcMAT", "_bak.tcMAT"))

        Dim OFDialog As OpenFileDialog = New OpenFileDialog
        ' This default path is replaced by the chosen file and only used when the dialog returns
        ' OK; on cancel nothing else in the method runs.
        Dim FileString As String = Application.StartupPath + "\Artikel.csv"
        OFDialog.InitialDirectory = partDisplay.tccncExportPath
        OFDialog.Filter = "csv Files (*.csv)|*.csv"
        If OFDialog.ShowDialog() = DialogResult.OK Then
            FileString = OFDialog.FileName

            If File.Exists(materialPathName + "\" + Replace(materialFileName, ".tcMAT", "_bak.tcMAT")) Then

            End If
            ' The system default encoding is used, so the CSV is expected in the machine's ANSI
            ' code page rather than UTF-8.
            file2Read = New StreamReader(FileString, System.Text.Encoding.Default)
            ' The Finally block disposes the reader even if a row throws; the exception still
            ' leaves the method, skipping the save and reload below.
            Try

            If startPelraTo = True Then
                ' The user is asked to clear the library only when startPelraTo is set. Otherwise
                ' rows are merged into the existing lists.
                If MsgBox("Vorhandenes Material löschen?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    cabMaterialsetList.Clear()
                    cabPanelList.Clear()
                    cabVeneerList.Clear()
                    cabSurfaceList.Clear()
                    cabEdgeList.Clear()
                End If
            End If
            ' doneBefore is the one-shot flag for the header skip in the loop; it is reset to True
            ' before the set file is read as well.
            doneBefore = True
            Do While file2Read.EndOfStream = False

                ' With startPelraTo set, the first line of the file is treated as a header and
                ' skipped once. Without it, the first line is imported as data.
                If startPelraTo = True And doneBefore = True Then
                    lineIn = Trim(file2Read.ReadLine)
                    doneBefore = False
                End If
                lineIn = Trim(file2Read.ReadLine)
                ' Fields are split on ";" with no quoting support, so a semicolon inside a
                ' description shifts every later column.
                arrLineInSplitted = Split(lineIn, ";")

                'alsaVia soll andere Textur bekommen
                If arrLineInSplitted.Length > intTextureField AndAlso arrLineInSplitted(intTextureField) <> "" Then
                    ' Textures under texturePathName become relative: with texturePathName
                    ' "D:\tex", "D:\tex\oak.jpg" becomes ".\oak.jpg".
                    If arrLineInSplitted(intTextureField).StartsWith(texturePathName) Then
                        arrLineInSplitted(intTextureField) = Replace(arrLineInSplitted(intTextureField), texturePathName, ".")
                    Else
                        ' Any other absolute path, drive-letter or UNC, is dropped to an empty
                        ' texture rather than kept.
                        If arrLineInSplitted(intTextureField).Contains(":\") Then
                            arrLineInSplitted(intTextureField) = ""
                        Else
                            If arrLineInSplitted(intTextureField).StartsWith("\\") Then
                                arrLineInSplitted(intTextureField) = ""
                            Else
                                ' A bare file name gets the relative prefix, so "oak.jpg" becomes
                                ' ".\oak.jpg"; a value already starting with ".\" is left alone.
                                If arrLineInSplitted(intTextureField).StartsWith(".\") = False Then
                                    arrLineInSplitted(intTextureField) = ".\" + arrLineInSplitted(intTextureField)
                                End If
                            End If

                        End If
                    End If
                End If
                ' A 14-field row moves the alsaVia tag to column 13 and the CNC flag to 14; the
                ' change is never undone, so it applies to every later row of the file as well.
                If arrLineInSplitted.Length = 14 Then
                    intAlsaViaTagField = 13
                    intFormatCNC = 14
                End If


                ' Dashes in the name are replaced before any lookup, so delete rows and
                ' replacement rows match names stored with the same substitution.
                If replaceDashStr <> "" AndAlso arrLineInSplitted.Length > intNameField Then arrLineInSplitted(intNameField) = Replace(arrLineInSplitted(intNameField), "-", replaceDashStr)

                ' Rows with fewer than 13 fields, including blank lines, are skipped without any
                ' message.
                If arrLineInSplitted.Length >= 13 Then
                    If arrLineInSplitted(0) = "DEL4" Then
                        ' DEL4 removes the panel and any material set whose own name equals it;
                        ' the DEL rows touch only lists, nothing is saved until the loop ends.
                        cabPanelList.RemoveAll(Function(searchPan) searchPan.panelName = arrLineInSplitted(intNameField))
                        cabMaterialsetList.RemoveAll(Function(searchSet) searchSet.materialName = arrLineInSplitted(intNameField))
                    ElseIf arrLineInSplitted(0) = "DEL2" Then
                        cabVeneerList.RemoveAll(Function(searchVeneer) searchVeneer.veneerName = arrLineInSplitted(intNameField))
                        ' Deleting a veneer also removes every set using it on either face, so no
                        ' set keeps a reference to a removed record.
                        cabMaterialsetList.RemoveAll(Function(searchSet) searchSet.materialVeneerOutside.veneerName = arrLineInSplitted(intNameField))
                        cabMaterialsetList.RemoveAll(Function(searchSet) searchSet.materialVeneerInside.veneerName = arrLineInSplitted(intNameField))
                    ElseIf arrLineInSplitted(0) = "DEL3" Then
                        cabSurfaceList.RemoveAll(Function(searchSurface) searchSurface.surfaceName = arrLineInSplitted(intNameField))
                        cabMaterialsetList.RemoveAll(Function(searchSet) searchSet.materialSurfaceOutside.surfaceName = arrLineInSplitted(intNameField))
                        cabMaterialsetList.RemoveAll(Function(searchSet) searchSet.materialSurfaceInside.surfaceName = arrLineInSplitted(intNameField))
                    ElseIf arrLineInSplitted(0) = "DEL1" Then
                        cabEdgeList.RemoveAll(Function(searchEdge) searchEdge.edgeName = arrLineInSplitted(intNameField))
                        ' An edge is removed from the sets in all four edge slots, one RemoveAll
                        ' per slot.
                        cabMaterialsetList.RemoveAll(Function(searchSet) searchSet.materialEdgeFront.edgeName = arrLineInSplitted(intNameField))
                        cabMaterialsetList.RemoveAll(Function(searchSet) searchSet.materialEdgeLeft.edgeName = arrLineInSplitted(intNameField))
                        cabMaterialsetList.RemoveAll(Function(searchSet) searchSet.materialEdgeRight.edgeName = arrLineInSplitted(intNameField))
                        cabMaterialsetList.RemoveAll(Function(searchSet) searchSet.materialEdgeBack.edgeName = arrLineInSplitted(intNameField))
                    ElseIf arrLineInSplitted(0) = "4" Or arrLineInSplitted(0) = "" Then

                        iCounter += 1
                        ' Remove-then-add makes the name a key: a later row with the same name
                        ' replaces the earlier one, and Last always addresses the record just
                        ' added.
                        cabPanelList.RemoveAll(Function(searchPan) searchPan.panelName = arrLineInSplitted(intNameField))
                        cabPanelList.Add(New Panels)
                        cabPanelList.Last.panelUnit = 3
                        cabPanelList.Last.panelName = arrLineInSplitted(intNameField)
                        cabPanelList.Last.panelDescription = arrLineInSplitted(intDescField)
                        ' Val only reads "." as a decimal separator and stops at the first other
                        ' character, so "12,5" becomes "12.5" and yields 12.5 rather than 12.
                        cabPanelList.Last.panelThickness = Val(Replace(arrLineInSplitted(intThicknessField), ",", "."))
                        cabPanelList.Last.panelPriceSQM = Val(Replace(arrLineInSplitted(intPricePerQMField), ",", "."))
                        cabPanelList.Last.panelDensity = Val(Replace(arrLineInSplitted(intDensityField), ",", "."))
                        cabPanelList.Last.panelTexture = arrLineInSplitted(intTextureField)

                        cabPanelList.Last.panelRotateable = Val(arrLineInSplitted(intIsRotateableField))
                        cabPanelList.Last.panelRawLength = Val(Replace(arrLineInSplitted(intRawLengthField), ",", "."))
                        cabPanelList.Last.panelRawWidth = Val(Replace(arrLineInSplitted(intRawWidthField), ",", "."))
                        ' Columns past the 13 required ones are optional; each is read only when
                        ' the row is long enough, otherwise the new record keeps its default.
                        If arrLineInSplitted.Length > intPricePerUnitField Then
                            cabPanelList.Last.panelPricePerUnit = Val(Replace(arrLineInSplitted(intPricePerUnitField), ",", "."))
                        End If
                        If arrLineInSplitted.Length > intOrderMatField Then
                            ' Only a numeric value of exactly 1 sets the order flag, so "1" and
                            ' "1,0" both give True and any other text gives False.
                            If Val(Replace(arrLineInSplitted(intOrderMatField), ",", ".")) = 1 Then
                                cabPanelList.Last.panelOrderMat = True
                            Else
                                cabPanelList.Last.panelOrderMat = False
                            End If
                        End If

                        If arrLineInSplitted.Length > intColorField Then
                            ' A colour such as "255/120/80/40" is split into alpha, red, green and
                            ' blue for FromArgb; any other shape leaves the transparent black set
                            ' on the next line.
                            Dim arrColor() As String = Split(arrLineInSplitted(intColorField), "/")
                            cabPanelList.Last.panelRGB = Color.FromArgb(0, 0, 0, 0)
                            If arrColor.Length = 4 Then
                                cabPanelList.Last.panelRGB = Color.FromArgb(arrColor(0), arrColor(1), arrColor(2), arrColor(3))
                            End If
                        End If
                        If arrLineInSplitted.Length > intAlsaViaTagField Then
                            ' These two flags are set only on the exact text "1" and are never
                            ' explicitly set to False here.
                            If arrLineInSplitted(intAlsaViaTagField) = "1" Then
                                cabPanelList.Last.panelAlsaViaMat = True
                            End If
                        End If
                        If arrLineInSplitted.Length > intFormatCNC Then
                            If arrLineInSplitted(intFormatCNC) = "1" Then
                                cabPanelList.Last.panelFormatCNC = True
                            End If
                        End If
                    ElseIf arrLineInSplitted(0) = "5" Then

                        iCounter += 1
                        cabPanelList.RemoveAll(Function(searchPan) searchPan.panelName = arrLineInSplitted(intNameField))
                        cabPanelList.Add(New Panels)
                        ' Type 5 rows are stored as panels with unit 4 instead of 3, and their
                        ' price column is read as a price per cubic unit.
                        cabPanelList.Last.panelUnit = 4
                        cabPanelList.Last.panelName = arrLineInSplitted(intNameField)
                        cabPanelList.Last.panelDescription = arrLineInSplitted(intDescField)
                        cabPanelList.Last.panelThickness = Val(Replace(arrLineInSplitted(intThicknessField), ",", "."))
                        ' The price per square unit is derived from the cubic price and thickness
                        ' / 1000: a price of 500 with thickness 19 gives 500 * 0.019 = 9.5, while
                        ' panelPriceM3 keeps the raw 500.
                        cabPanelList.Last.panelPriceSQM = Val(Replace(arrLineInSplitted(intPricePerQMField), ",", ".")) * (Val(Replace(arrLineInSplitted(intThicknessField), ",", ".")) / 1000)
                        cabPanelList.Last.panelPriceM3 = Val(Replace(arrLineInSplitted(intPricePerQMField), ",", "."))

                        cabPanelList.Last.panelDensity = Val(Replace(arrLineInSplitted(intDensityField), ",", "."))
                        cabPanelList.Last.panelTexture = arrLineInSplitted(intTextureField)

                        cabPanelList.Last.panelRotateable = Val(arrLineInSplitted(intIsRotateableField))
                        cabPanelList.Last.panelRawLength = Val(Replace(arrLineInSplitted(intRawLengthField), ",", "."))
                        cabPanelList.Last.panelRawWidth = Val(Replace(arrLineInSplitted(intRawWidthField), ",", "."))
                    ElseIf arrLineInSplitted(0) = "2" Then
                        iCounter += 1
                        cabVeneerList.RemoveAll(Function(searchVeneer) searchVeneer.veneerName = arrLineInSplitted(intNameField))
                        cabVeneerList.Add(New Veneers)
                        cabVeneerList.Last.veneerName = arrLineInSplitted(intNameField)
                        cabVeneerList.Last.veneerDescription = arrLineInSplitted(intDescField)
                        cabVeneerList.Last.veneerThickness = Val(Replace(arrLineInSplitted(intThicknessField), ",", "."))
                        cabVeneerList.Last.veneerPriceSQM = Val(Replace(arrLineInSplitted(intPricePerQMField), ",", "."))
                        cabVeneerList.Last.veneerDensity = Val(Replace(arrLineInSplitted(intDensityField), ",", "."))
                        cabVeneerList.Last.veneerTexture = arrLineInSplitted(intTextureField)
                        ' Veneer rows read the same first columns as panels, up to the rotate
                        ' flag, and ignore raw size, colour and the optional columns.
                        cabVeneerList.Last.veneerRotateable = Val(arrLineInSplitted(intIsRotateableField))
                    ElseIf arrLineInSplitted(0) = "3" Then
                        iCounter += 1
                        cabSurfaceList.RemoveAll(Function(searchSurface) searchSurface.surfaceName = arrLineInSplitted(intNameField))
                        cabSurfaceList.Add(New Surfaces)
                        cabSurfaceList.Last.surfaceName = arrLineInSplitted(intNameField)
                        cabSurfaceList.Last.surfaceDescription = arrLineInSplitted(intDescField)
                        cabSurfaceList.Last.surfaceThickness = Val(Replace(arrLineInSplitted(intThicknessField), ",", "."))
                        cabSurfaceList.Last.surfacePriceSQM = Val(Replace(arrLineInSplitted(intPricePerQMField), ",", "."))
                        ' Surface rows take name, description, thickness, price and texture only;
                        ' density and rotation are not read.
                        cabSurfaceList.Last.surfaceTexture = arrLineInSplitted(intTextureField)

                    ElseIf arrLineInSplitted(0) = "1" Then
                        iCounter += 1
                        cabEdgeList.RemoveAll(Function(searchEdge) searchEdge.edgeName = arrLineInSplitted(intNameField))
                        cabEdgeList.Add(New Edges)
                        cabEdgeList.Last.edgeName = arrLineInSplitted(intNameField)
                        cabEdgeList.Last.edgeDescription = arrLineInSplitted(intDescField)
                        cabEdgeList.Last.edgeThickness = Val(Replace(arrLineInSplitted(intThicknessField), ",", "."))
                        ' For edges the price column is stored as a per-length price, not per
                        ' area.
                        cabEdgeList.Last.edgePricePM = Val(Replace(arrLineInSplitted(intPricePerQMField), ",", "."))
                        cabEdgeList.Last.edgeTexture = arrLineInSplitted(intTextureField)
                        If arrLineInSplitted.Length > intMinWidth Then
                            ' Minimum and maximum width go through cabMath.valFromString instead
                            ' of Val; in a 14-field row the maximum width column does not exist
                            ' and keeps its default.
                            cabEdgeList.Last.edgeMinWidth = cabMath.valFromString(arrLineInSplitted(intMinWidth))
                        End If
                        If arrLineInSplitted.Length > intMaxWidth Then
                            cabEdgeList.Last.edgeMaxWidth = cabMath.valFromString(arrLineInSplitted(intMaxWidth))
                        End If
                    End If
                End If


            Loop
            Finally
            file2Read.Dispose()
            End Try
            file2Read = Nothing

            ' The lists are written to the material file and read back before fillAll, so later
            ' steps work on what was actually saved.
            saveMaterial()
            loadMaterial()
            Materialset.fillAll()
            ' The set import is offered only when startPelraTo is set.
            If startPelraTo = True Then
                If MsgBox("Materialsets importieren?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    OFDialog.InitialDirectory = partDisplay.tccncExportPath
                    OFDialog.Filter = "csv Files (*.csv)|*.csv"
                    If OFDialog.ShowDialog() = DialogResult.OK Then
                        ' Existing sets are cleared only after a file is chosen; cancelling here
                        ' keeps the sets from the material file.
                        cabMaterialsetList.Clear()
                        FileString = OFDialog.FileName

                        If File.Exists(materialPathName + "\" + Replace(materialFileName, ".tcMAT", "_bak.tcMAT")) Then

                        End If
                        file2Read = New StreamReader(FileString, System.Text.Encoding.Default)


                        doneBefore = True
                        Do While file2Read.EndOfStream = False

                            ' The set file always has its first line skipped as a header,
                            ' regardless of startPelraTo.
                            If doneBefore = True Then
                                lineIn = Trim(file2Read.ReadLine)
                                doneBefore = False
                            End If
                            lineIn = Trim(file2Read.ReadLine)
                            arrLineInSplitted = Split(lineIn, ";")

                            ' A set row needs at least 10 fields; columns 0 to 8 are read and
                            ' column 9 is not used.
                            If arrLineInSplitted.Length >= 10 Then

                                Dim tmpImportPanelist As List(Of Panels)
                                ' Column 0 names both the panel and the new set; rows whose panel
                                ' name is not in cabPanelList are skipped, and with duplicate
                                ' names the first match is used.
                                tmpImportPanelist = cabPanelList.Where(Function(pan) pan.panelName = arrLineInSplitted(0)).ToList
                                If tmpImportPanelist.Count > 0 Then

                                    ' Panel thickness and texture are copied into the set at
                                    ' import time, so they do not follow later edits to the panel
                                    ' record.
                                    cabMaterialsetList.Add(New Materialsets)
                                    cabMaterialsetList(cabMaterialsetList.Count - 1).materialName = arrLineInSplitted(0)
                                    cabMaterialsetList(cabMaterialsetList.Count - 1).materialPanel = tmpImportPanelist.Item(0)
                                    cabMaterialsetList(cabMaterialsetList.Count - 1).materialPanelThickness = tmpImportPanelist.Item(0).panelThickness
                                    cabMaterialsetList(cabMaterialsetList.Count - 1).materialPanelTexture = tmpImportPanelist.Item(0).panelTexture
                                    Dim tmpImportOutsideVeneerlist As List(Of Veneers)
                                    tmpImportOutsideVeneerlist = cabVeneerList.Where(Function(vnr) vnr.veneerName = arrLineInSplitted(1)).ToList
                                    If tmpImportOutsideVeneerlist.Count > 0 Then
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialVeneerOutside = tmpImportOutsideVeneerlist.Item(0)
                                    Else
                                        ' A veneer name that is not found, including an empty one,
                                        ' gives the set a new empty Veneers object rather than
                                        ' leaving the slot unset.
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialVeneerOutside = New Veneers
                                    End If
                                    Dim tmpImportInsideVeneerlist As List(Of Veneers)
                                    tmpImportInsideVeneerlist = cabVeneerList.Where(Function(vnr) vnr.veneerName = arrLineInSplitted(2)).ToList
                                    If tmpImportInsideVeneerlist.Count > 0 Then
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialVeneerInside = tmpImportInsideVeneerlist.Item(0)
                                    Else
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialVeneerInside = New Veneers
                                    End If
                                    Dim tmpImportOutsideSurfacelist As List(Of Surfaces)
                                    ' Columns 3 and 4 name the outside and inside surfaces, looked
                                    ' up the same way as the veneers.
                                    tmpImportOutsideSurfacelist = cabSurfaceList.Where(Function(vnr) vnr.surfaceName = arrLineInSplitted(3)).ToList
                                    If tmpImportOutsideSurfacelist.Count > 0 Then
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialSurfaceOutside = tmpImportOutsideSurfacelist.Item(0)
                                    Else
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialSurfaceOutside = New Surfaces
                                    End If
                                    Dim tmpImportInsideSurfacelist As List(Of Surfaces)
                                    tmpImportInsideSurfacelist = cabSurfaceList.Where(Function(vnr) vnr.surfaceName = arrLineInSplitted(4)).ToList
                                    If tmpImportInsideSurfacelist.Count > 0 Then
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialSurfaceInside = tmpImportInsideSurfacelist.Item(0)
                                    Else
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialSurfaceInside = New Surfaces
                                    End If
                                    Dim tmpImportedgeFrontlist As List(Of Edges)
                                    ' Edge columns run front, back, left, right in columns 5 to 8,
                                    ' which is not the order of the DEL1 removals above.
                                    tmpImportedgeFrontlist = cabEdgeList.Where(Function(vnr) vnr.edgeName = arrLineInSplitted(5)).ToList
                                    If tmpImportedgeFrontlist.Count > 0 Then
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialEdgeFront = tmpImportedgeFrontlist.Item(0)
                                    Else
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialEdgeFront = New Edges
                                    End If
                                    Dim tmpImportedgeBacklist As List(Of Edges)
                                    tmpImportedgeBacklist = cabEdgeList.Where(Function(vnr) vnr.edgeName = arrLineInSplitted(6)).ToList
                                    If tmpImportedgeBacklist.Count > 0 Then
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialEdgeBack = tmpImportedgeBacklist.Item(0)
                                    Else
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialEdgeBack = New Edges
                                    End If
                                    Dim tmpImportedgeLeftlist As List(Of Edges)
                                    tmpImportedgeLeftlist = cabEdgeList.Where(Function(vnr) vnr.edgeName = arrLineInSplitted(7)).ToList
                                    If tmpImportedgeLeftlist.Count > 0 Then
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialEdgeLeft = tmpImportedgeLeftlist.Item(0)
                                    Else
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialEdgeLeft = New Edges
                                    End If
                                    Dim tmpImportedgeRightlist As List(Of Edges)
                                    tmpImportedgeRightlist = cabEdgeList.Where(Function(vnr) vnr.edgeName = arrLineInSplitted(8)).ToList
                                    If tmpImportedgeRightlist.Count > 0 Then
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialEdgeRight = tmpImportedgeRightlist.Item(0)
                                    Else
                                        cabMaterialsetList(cabMaterialsetList.Count - 1).materialEdgeRight = New Edges
                                    End If

                                End If

                            End If
                        Loop
                        ' This reader is not wrapped in Try/Finally, so an exception while reading
                        ' the set file leaves it open until collected.
                        file2Read.Dispose()
                        file2Read = Nothing

                        ' Saving, reloading and refreshing again makes the new sets part of the
                        ' stored material file before the viewport redraw.
                        saveMaterial()
                        loadMaterial()
                        Materialset.fillAll()
                        ' The viewport is rebuilt from the updated materials, and the completion
                        ' message is shown only on this set-import path.
                        TelteDex2017.fillViewportMaterialNeu(TelteDex2017.Model1, True, True)
                        MsgBox("Import beendet!")
                    End If


                End If


            End If
        End If
    End Sub
End Module
