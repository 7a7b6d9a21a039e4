''' <summary>
''' Imports board, veneer, surface and edge materials from a semicolon-separated CSV into the shared
''' material lists. Before that, it copies the current material file to a backup with a _bak suffix.
''' Each row after the header is padded to a fixed width, and its texture path and type code are
''' normalized. The row is then routed by type into one of the lists, where it replaces any entry
''' with the same name. After reading, the material data is saved and reloaded, and the material
''' sets and viewport are refreshed.
''' </summary>
Module allImports


    Sub importTrivisoCSV()
        Dim sr As System.IO.StreamReader
        Dim lineCounter As Integer = 0
        Dim line As String
        Dim cabSplits() As String
        ' Zero-based column positions in a row. Name and description both read column 5. The
        ' positions set to 99 lie beyond the 40 fields of a padded row, so they are read only when
        ' a row really has at least 100 fields.
        Dim iType As Integer = 27
        Dim iName As Integer = 5
        Dim iDescription As Integer = 5
        Dim iThickness As Integer = 7
        Dim iPriceSqm As Integer = 32
        Dim iDensity As Integer = 35
        Dim iRotate As Integer = 16
        Dim iRawWidth As Integer = 9
        Dim iRawHeigth As Integer = 8
        Dim iTexture As Integer = 34
        Dim iRGB As Integer = 99
        Dim iMinWidth As Integer = 99
        Dim iMaxHeigth As Integer = 99
        Dim iPreis As Integer = 32
        Dim iOrdermat As Integer = 99
        Dim iAlsaVia As Integer = 99
        Dim iFormatCNC As Integer = 99
        ' Any older backup is deleted first, with errors ignored, so the copy below writes a fresh
        ' backup. This runs before the file dialog, so a backup is made even when the import is
        ' cancelled.
        If IO.File.Exists(materialPathName & "\" & Replace(materialFileName, ".tcMAT", "_bak.tcMAT")) Then
            Try
                Kill(materialPathName & "\" & Replace(materialFileName, ".tcMAT", "_bak.tcMAT"))
            Catch ex As Exception

            End Try
        End If
        FileCopy(materialPathName & "\" & materialFileName, materialPathName & "\" & Replace(materialFileName, ".tcMAT", "_bak.tcMAT"))

        Dim FileSelect1 As New Windows.Forms.OpenFileDialog
        Dim fileToOpen = Application.StartupPath & "\Artikel.csv"  'ARTIKEL.TCT
        FileSelect1.InitialDirectory = partDisplay.tccncExportPath
        FileSelect1.Filter = "csv Files (*.csv)|*.csv"
        If FileSelect1.ShowDialog() = DialogResult.OK Then
            fileToOpen = FileSelect1.FileName

            ' Yes empties all five material lists. No keeps them, so imported rows then only
            ' replace entries with matching names.
            Dim Result = MsgBox("Vorhandenes Material löschen?", MsgBoxStyle.YesNo)
            If Result = MsgBoxResult.Yes Then
                cabMaterialsetList.Clear()
                cabPanelList.Clear()
                cabVeneerList.Clear()
                cabSurfaceList.Clear()
                cabEdgeList.Clear()

            End If

            'Finding duplicate Names
            Dim firstLine As Boolean = True
            ' Encoding.Default reads the file in the system ANSI code page, so accented characters
            ' survive only if the CSV was saved in that code page.
            sr = New IO.StreamReader(fileToOpen, System.Text.Encoding.Default)
            Try
            Do Until sr.EndOfStream = True

                ' The first line is a header. On the first pass it is read and discarded, and the
                ' following read takes the first data row.
                If firstLine Then
                    line = Trim(sr.ReadLine)
                    firstLine = False
                End If

                line = Trim(sr.ReadLine)

                cabSplits = Split(line, ";")
                ' Missing separators are added as empty fields, so a shorter row becomes 40
                ' fields; indices up to 35 are read below without a length check.
                If cabSplits.Length < 40 Then
                    line = line & New String(";"c, 40 - cabSplits.Length)
                    cabSplits = Split(line, ";")
                End If
                ' Texture paths are made relative to the texture folder. A path starting with
                ' texturePathName has that folder replaced by ".". Other absolute paths with a
                ' drive ("C:\...") or UNC form ("\\server") are dropped. A bare name such as
                ' "wood\oak.jpg" becomes ".\wood\oak.jpg".
                If Not cabSplits(iTexture) = "" Then
                    If cabSplits(iTexture).StartsWith(texturePathName) Then
                        cabSplits(iTexture) = Replace(cabSplits(iTexture), texturePathName, ".")
                    ElseIf cabSplits(iTexture).Contains(":\") Then
                        cabSplits(iTexture) = ""
                    ElseIf cabSplits(iTexture).StartsWith("\\") Then
                        cabSplits(iTexture) = ""
                    ElseIf Not cabSplits(iTexture).StartsWith(".\") Then
                        cabSplits(iTexture) = ".\" & cabSplits(iTexture)
                    End If
                End If
                ' The type column is reduced to an internal code by the substring it contains.
                ' "(01)" gives 4 (panel), "(02)" gives 5 (panel priced per volume), "(06)" gives 1
                ' (edge) and "(04)" gives 2 (veneer). Anything else, including an empty field,
                ' gives 3 (surface).
                If cabSplits(iType).Contains("(01)") Then
                    cabSplits(iType) = "4"
                ElseIf cabSplits(iType).Contains("(02)") Then
                    cabSplits(iType) = "5"
                ElseIf cabSplits(iType).Contains("(06)") Then
                    cabSplits(iType) = "1"
                ElseIf cabSplits(iType).Contains("(04)") Then
                    cabSplits(iType) = "2"
                Else
                    cabSplits(iType) = "3"
                End If
                ' Any cell containing "true" in any letter case counts as rotatable. Everything
                ' else becomes 0.
                If cabSplits(iRotate).ToUpper.Contains("TRUE") Then
                    cabSplits(iRotate) = "1"
                Else
                    cabSplits(iRotate) = "0"
                End If


                If cabSplits(iType) = "4" Or cabSplits(iType) = "" Then  'Panel
                    lineCounter += 1
                    ' Removing by name before adding makes the last row with a given name win.
                    ' Codes 4 and 5 share cabPanelList, so a row of either code replaces a panel
                    ' of the other code with the same name.
                    cabPanelList.RemoveAll(Function(part As Panels) part.panelName = cabSplits(iName))
                    cabPanelList.Add(New Panels)
                    cabPanelList.Last.panelUnit = 3
                    cabPanelList.Last.panelName = cabSplits(iName)
                    cabPanelList.Last.panelDescription = cabSplits(iDescription)
                    ' Commas are turned into dots because Val only accepts "." as the decimal
                    ' sign. For example, "18,5" becomes 18.5. Val stops at the first non-numeric
                    ' character and returns 0 for an empty field.
                    cabPanelList.Last.panelThickness = Val(Replace(cabSplits(iThickness), ",", "."))
                    cabPanelList.Last.panelPriceSQM = Val(Replace(cabSplits(iPriceSqm), ",", "."))
                    cabPanelList.Last.panelDensity = Val(Replace(cabSplits(iDensity), ",", "."))
                    cabPanelList.Last.panelTexture = cabSplits(iTexture)
                    cabPanelList.Last.panelRotateable = Val(cabSplits(iRotate))
                    cabPanelList.Last.panelRawLength = Val(Replace(cabSplits(iRawWidth), ",", "."))
                    cabPanelList.Last.panelRawWidth = Val(Replace(cabSplits(iRawHeigth), ",", "."))

                    ' Column 32 is always inside a padded row, so this check always passes. The
                    ' per-unit price therefore equals the square-metre price read above.
                    If cabSplits.Length > iPreis Then cabPanelList.Last.panelPricePerUnit = Val(Replace(cabSplits(iPreis), ",", "."))
                    If cabSplits.Length > iOrdermat Then
                        If Val(Replace(cabSplits(iOrdermat), ",", ".")) = 1 Then
                            cabPanelList.Last.panelOrderMat = True
                        Else
                            cabPanelList.Last.panelOrderMat = False
                        End If
                    End If

                    ' The colour cell is expected as four "/"-separated integers in the order
                    ' alpha, red, green, blue. For example, "255/200/180/120" is opaque beige. Any
                    ' other count of parts leaves the fully transparent black set just before.
                    If cabSplits.Length > iRGB Then
                        Dim rgbSplits() As String = Split(cabSplits(iRGB), "/")
                        cabPanelList.Last.panelRGB = Color.FromArgb(0, 0, 0, 0)
                        If rgbSplits.Length = 4 Then
                            cabPanelList.Last.panelRGB = Color.FromArgb(CInt(rgbSplits(0)), CInt(rgbSplits(1)), CInt(rgbSplits(2)), CInt(rgbSplits(3)))

                        End If
                    End If
                    ' iAlsaVia and iFormatCNC are fixed at 99, so both flags are set on every
                    ' imported board.
                    If iAlsaVia = 99 Then cabPanelList.Last.panelAlsaViaMat = True
                    If iFormatCNC = 99 Then cabPanelList.Last.panelFormatCNC = True


                ElseIf cabSplits(iType) = "5" Then
                    lineCounter += 1
                    cabPanelList.RemoveAll(Function(part As Panels) part.panelName = cabSplits(iName))
                    cabPanelList.Add(New Panels)
                    ' For code 5 rows, column 32 holds a price per cubic metre. It is stored as is
                    ' in panelPriceM3 and also converted to an area price.
                    cabPanelList.Last.panelUnit = 4
                    cabPanelList.Last.panelName = cabSplits(iName)
                    cabPanelList.Last.panelDescription = cabSplits(iDescription)
                    cabPanelList.Last.panelThickness = Val(Replace(cabSplits(iThickness), ",", "."))
                    ' The area price is the volume price times the thickness in metres. For
                    ' example, 800 per m³ at 19 mm gives 800 × 0.019 = 15.2 per m².
                    cabPanelList.Last.panelPriceSQM = Val(Replace(cabSplits(iPriceSqm), ",", ".")) * (Val(Replace(cabSplits(iThickness), ",", ".")) / 1000)
                    cabPanelList.Last.panelPriceM3 = Val(Replace(cabSplits(iPriceSqm), ",", "."))
                    cabPanelList.Last.panelDensity = Val(Replace(cabSplits(iDensity), ",", "."))
                    cabPanelList.Last.panelTexture = cabSplits(iTexture)
                    cabPanelList.Last.panelRotateable = Val(cabSplits(iRotate))
                    cabPanelList.Last.panelRawLength = Val(Replace(cabSplits(iRawWidth), ",", "."))
                    cabPanelList.Last.panelRawWidth = Val(Replace(cabSplits(iRawHeigth), ",", "."))
                ElseIf cabSplits(iType) = "2" Then
                    lineCounter += 1
                    ' Veneers take the same columns as panels, without raw size, unit or colour.
                    cabVeneerList.RemoveAll(Function(part As Veneers) part.veneerName = cabSplits(iName))
                    cabVeneerList.Add(New Veneers)
                    cabVeneerList.Last.veneerName = cabSplits(iName)
                    cabVeneerList.Last.veneerDescription = cabSplits(iDescription)
                    cabVeneerList.Last.veneerThickness = Val(Replace(cabSplits(iThickness), ",", "."))
                    cabVeneerList.Last.veneerPriceSQM = Val(Replace(cabSplits(iPriceSqm), ",", "."))
                    cabVeneerList.Last.veneerDensity = Val(Replace(cabSplits(iDensity), ",", "."))
                    cabVeneerList.Last.veneerTexture = cabSplits(iTexture)

                    cabVeneerList.Last.veneerRotateable = Val(cabSplits(iRotate))

                ElseIf cabSplits(iType) = "3" Then
                    lineCounter += 1
                    ' Surfaces keep only name, description, thickness, price and texture. Density
                    ' and the rotate flag are not read for them.
                    cabSurfaceList.RemoveAll(Function(part As Surfaces) part.surfaceName = cabSplits(iName))
                    cabSurfaceList.Add(New Surfaces)
                    cabSurfaceList.Last.surfaceName = cabSplits(iName)
                    cabSurfaceList.Last.surfaceDescription = cabSplits(iDescription)
                    cabSurfaceList.Last.surfaceThickness = Val(Replace(cabSplits(iThickness), ",", "."))
                    cabSurfaceList.Last.surfacePriceSQM = Val(Replace(cabSplits(iPriceSqm), ",", "."))
                    cabSurfaceList.Last.surfaceTexture = cabSplits(iTexture)


                ElseIf cabSplits(iType) = "1" Then
                    lineCounter += 1
                    cabEdgeList.RemoveAll(Function(part As Edges) part.edgeName = cabSplits(iName))
                    cabEdgeList.Add(New Edges)
                    cabEdgeList.Last.edgeName = cabSplits(iName)
                    cabEdgeList.Last.edgeDescription = cabSplits(iDescription)
                    cabEdgeList.Last.edgeThickness = Val(Replace(cabSplits(iThickness), ",", "."))
                    ' For edges, column 32 is stored as a price per metre rather than per square
                    ' metre.
                    cabEdgeList.Last.edgePricePM = Val(Replace(cabSplits(iPriceSqm), ",", "."))
                    cabEdgeList.Last.edgeTexture = cabSplits(iTexture)
                    ' Min and max width come from column 99, so they are set only for rows with at
                    ' least 100 fields. Otherwise the values of a new Edges object remain.
                    If cabSplits.Length > iMinWidth Then cabEdgeList.Last.edgeMinWidth = cabMath.valFromString(cabSplits(iMinWidth))
                    If cabSplits.Length > iMaxHeigth Then cabEdgeList.Last.edgeMaxWidth = cabMath.valFromString(cabSplits(iMaxHeigth))
                End If
            Loop
            Finally
            ' The reader is disposed in Finally so the CSV is released even when a row throws, for
            ' example on a non-numeric colour part in CInt.
            sr.Dispose()
            End Try
            sr = Nothing
            ' The merged lists are saved and loaded again before the material sets and the
            ' viewport are refreshed, so the refresh works on the stored data.
            changeVarsUI.saveMaterial()
            changeVarsUI.loadMaterial()

            Materialset.fillAll()

            TelteDex2017.fillViewportMaterialNeu(TelteDex2017.Model1, True, True)
            MsgBox("Import beendet!")

        End If
    End Sub





End Module
