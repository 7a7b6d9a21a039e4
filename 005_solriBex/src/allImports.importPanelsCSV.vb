' Imports panel and edge materials from a semicolon-separated CSV file into the in-memory material
' lists, then hands them to changeVarsUI.saveMaterial, changeVarsUI.loadMaterial and
' Materialset.fillAll. Column positions and the texture subfolder are read from the
' "ImportPanelCSV" section of the INI file, and defaults are written back for missing keys. Before
' reading, the current material file is copied to a "_bak" backup. The CSV to read is then chosen,
' the user may clear all existing material lists, and each row is classified by its raw length and
' thickness as an edge or a panel. A row replaces any existing entry of the same name.
Partial Module allImports


    Public Sub importPanelsCSV()

        Dim fstream1 As System.IO.FileStream
        Dim strWriter As System.IO.StreamWriter
        Dim sReader2 As System.IO.StreamReader

        Dim importCounter As Integer = 0

        Dim verarbeitungsstelle As String

        Dim a As String
        Dim buffarray() As String
        Dim posName As Integer = 4
        Dim posNameMaterial As Integer = -1
        Dim posNameMaterial1 As Integer = -1
        Dim posNameMaterial2 As Integer = -1
        Dim posNameMaterial3 As Integer = -1
        Dim posNameMaterial4 As Integer = -1
        Dim posNameMaterial5 As Integer = -1
        Dim posDescriptionMaterial As Integer = -1
        Dim posThicknessMaterial As Integer = -1
        Dim posPriceMaterial As Integer = -1 ' Euro Quadratmeter
        Dim posDensityMaterial As Integer = -1 ' kg pro Quadratmeter
        Dim posRotateableMaterial As Integer = -1
        Dim posRawLengthMaterial As Integer = -1
        Dim posRawWidthMaterial As Integer = -1
        Dim posTextur As Integer = -1
        Dim posRGB As Integer = -1
        Dim posVerschnitt As Integer = -1
        Dim posUnit As Integer = -1
        Dim posMatType As Integer = -1
        Dim posOrderMat As Integer = -1

        Dim Texturpfad As String = ""

        Dim Zusatztext As String = ""

        ' The name column is the only position for which an explicit "0" counts as set, since
        ' Val("0") and Val("abc") both give 0. A missing or non-numeric key is written as "0" and
        ' used as column 0. Name parts 1 to 5 stay at -1 unless the INI gives a number or "0".
        If Val(INI.Lesen("ImportPanelCSV", "posNameMaterial", iniTelteDex)) <> 0 Or (INI.Lesen("ImportPanelCSV", "posNameMaterial", iniTelteDex) = "0") Then
            posNameMaterial = Val(INI.Lesen("ImportPanelCSV", "posNameMaterial", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posNameMaterial", "0", iniTelteDex)
            posNameMaterial = 0
        End If
        If Val(INI.Lesen("ImportPanelCSV", "posNameMaterial1", iniTelteDex)) <> 0 Or (INI.Lesen("ImportPanelCSV", "posNameMaterial1", iniTelteDex) = "0") Then
            posNameMaterial1 = Val(INI.Lesen("ImportPanelCSV", "posNameMaterial1", iniTelteDex))
        End If
        If Val(INI.Lesen("ImportPanelCSV", "posNameMaterial2", iniTelteDex)) <> 0 Or (INI.Lesen("ImportPanelCSV", "posNameMaterial2", iniTelteDex) = "0") Then
            posNameMaterial2 = Val(INI.Lesen("ImportPanelCSV", "posNameMaterial2", iniTelteDex))
        End If
        If Val(INI.Lesen("ImportPanelCSV", "posNameMaterial3", iniTelteDex)) <> 0 Or (INI.Lesen("ImportPanelCSV", "posNameMaterial3", iniTelteDex) = "0") Then
            posNameMaterial3 = Val(INI.Lesen("ImportPanelCSV", "posNameMaterial3", iniTelteDex))
        End If
        If Val(INI.Lesen("ImportPanelCSV", "posNameMaterial4", iniTelteDex)) <> 0 Or (INI.Lesen("ImportPanelCSV", "posNameMaterial4", iniTelteDex) = "0") Then
            posNameMaterial4 = Val(INI.Lesen("ImportPanelCSV", "posNameMaterial4", iniTelteDex))
        End If
        If Val(INI.Lesen("ImportPanelCSV", "posNameMaterial5", iniTelteDex)) <> 0 Or (INI.Lesen("ImportPanelCSV", "posNameMaterial5", iniTelteDex) = "0") Then
            posNameMaterial5 = Val(INI.Lesen("ImportPanelCSV", "posNameMaterial5", iniTelteDex))
        End If
        ' From here on, a setting of 0 leaves the column at -1 (not imported). A missing key is
        ' written with its default, which takes effect at once, so a default of 0 also leaves -1.
        If Val(INI.Lesen("ImportPanelCSV", "posDescriptionMaterial", iniTelteDex)) <> 0 Then
            posDescriptionMaterial = Val(INI.Lesen("ImportPanelCSV", "posDescriptionMaterial", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posDescriptionMaterial", "2", iniTelteDex)
            posDescriptionMaterial = 2
        End If
        If Val(INI.Lesen("ImportPanelCSV", "posThicknessMaterial", iniTelteDex)) <> 0 Then
            posThicknessMaterial = Val(INI.Lesen("ImportPanelCSV", "posThicknessMaterial", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posThicknessMaterial", "23", iniTelteDex)
            posThicknessMaterial = 23
        End If

        If Val(INI.Lesen("ImportPanelCSV", "posPriceMaterial", iniTelteDex)) <> 0 Then
            posPriceMaterial = Val(INI.Lesen("ImportPanelCSV", "posPriceMaterial", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posPriceMaterial", "0", iniTelteDex)
        End If

        If Val(INI.Lesen("ImportPanelCSV", "posDensityMaterial", iniTelteDex)) <> 0 Then
            posDensityMaterial = Val(INI.Lesen("ImportPanelCSV", "posDensityMaterial", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posDensityMaterial", "0", iniTelteDex)
        End If

        If Val(INI.Lesen("ImportPanelCSV", "posRotateableMaterial", iniTelteDex)) <> 0 Then
            posRotateableMaterial = Val(INI.Lesen("ImportPanelCSV", "posRotateableMaterial", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posRotateableMaterial", "0", iniTelteDex)
        End If

        If Val(INI.Lesen("ImportPanelCSV", "posRawLengthMaterial", iniTelteDex)) <> 0 Then
            posRawLengthMaterial = Val(INI.Lesen("ImportPanelCSV", "posRawLengthMaterial", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posRawLengthMaterial", "19", iniTelteDex)
            posRawLengthMaterial = 19
        End If

        If Val(INI.Lesen("ImportPanelCSV", "posRawWidthMaterial", iniTelteDex)) <> 0 Then
            posRawWidthMaterial = Val(INI.Lesen("ImportPanelCSV", "posRawWidthMaterial", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posRawWidthMaterial", "21", iniTelteDex)
            posRawWidthMaterial = 21
        End If

        If Val(INI.Lesen("ImportPanelCSV", "posTextur", iniTelteDex)) <> 0 Then
            posTextur = Val(INI.Lesen("ImportPanelCSV", "posTextur", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posTextur", "18", iniTelteDex)
            posTextur = 18
        End If
        If Val(INI.Lesen("ImportPanelCSV", "posRGB", iniTelteDex)) <> 0 Then
            posRGB = Val(INI.Lesen("ImportPanelCSV", "posRGB", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posRGB", "0", iniTelteDex)
        End If
        If Val(INI.Lesen("ImportPanelCSV", "posVerschnitt", iniTelteDex)) <> 0 Then
            posVerschnitt = Val(INI.Lesen("ImportPanelCSV", "posVerschnitt", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posVerschnitt", "0", iniTelteDex)
        End If

        If Val(INI.Lesen("ImportPanelCSV", "posUnit", iniTelteDex)) <> 0 Then
            posUnit = Val(INI.Lesen("ImportPanelCSV", "posUnit", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posUnit", "0", iniTelteDex)
        End If
        If Val(INI.Lesen("ImportPanelCSV", "posMatType", iniTelteDex)) <> 0 Then
            posMatType = Val(INI.Lesen("ImportPanelCSV", "posMatType", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posMatType", "0", iniTelteDex)
        End If
        If Val(INI.Lesen("ImportPanelCSV", "posOrderMat", iniTelteDex)) <> 0 Then
            posOrderMat = Val(INI.Lesen("ImportPanelCSV", "posOrderMat", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "posOrderMat", "0", iniTelteDex)
        End If
        ' A missing or empty Texturpfad stays "", so texture paths are resolved directly under
        ' texturePathName plus an empty segment.
        If INI.Lesen("ImportPanelCSV", "Texturpfad", iniTelteDex) <> "" Then
            Texturpfad = INI.Lesen("ImportPanelCSV", "Texturpfad", iniTelteDex)
        Else
            INI.Schreiben("ImportPanelCSV", "Texturpfad", "", iniTelteDex)
        End If
        If Val(INI.Lesen("ImportPanelCSV", "Zusatztext", iniTelteDex)) <> 0 Then
            Zusatztext = Val(INI.Lesen("ImportPanelCSV", "Zusatztext", iniTelteDex))
        Else
            INI.Schreiben("ImportPanelCSV", "Zusatztext", "", iniTelteDex)
        End If

        ' The old backup is deleted first and any error is ignored. The current file is then
        ' copied, for example "panels.tcMAT" becomes "panels_bak.tcMAT" in the same folder. The
        ' backup is taken even if the user later cancels the file dialog.
        If IO.File.Exists(materialPathName & "\" & Replace(materialFileName, ".tcMAT", "_bak.tcMAT")) Then
            Try
                Kill(materialPathName & "\" & Replace(materialFileName, ".tcMAT", "_bak.tcMAT"))
            Catch ex As Exception

            End Try

        End If
        FileCopy(materialPathName & "\" & materialFileName, materialPathName & "\" & Replace(materialFileName, ".tcMAT", "_bak.tcMAT"))
        Dim openFileCSV As New OpenFileDialog
        Dim fileCSV = Application.StartupPath & "\Artikel.csv"
        ' The INI path is used only if that file exists or the value is exactly "?". Anything
        ' else, including a stale path, falls back to Artikel.csv in the startup folder.
        If (IO.File.Exists(INI.Lesen("ImportPanelCSV", "fileToImport", iniTelteDex)) Or INI.Lesen("ImportPanelCSV", "fileToImport", iniTelteDex) = "?") Then

            fileCSV = INI.Lesen("ImportPanelCSV", "fileToImport", iniTelteDex)

        End If

        ' "?" asks the user for the file, starting in the part export folder. Cancelling leaves
        ' the sub before any list is cleared or any stream is opened.
        If fileCSV = "?" Then
            openFileCSV.InitialDirectory = partDisplay.tccncExportPath
            openFileCSV.Filter = "csv Files (*.csv)|*.csv"
            If openFileCSV.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If
            fileCSV = openFileCSV.FileName
        End If
        ' Answering No keeps the existing lists. Imported rows then still replace entries with
        ' matching names, because of the RemoveAll calls below.
        If MsgBox("Vorhandenes Material löschen?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            cabMaterialsetList.Clear()
            cabPanelList.Clear()
            cabVeneerList.Clear()
            cabSurfaceList.Clear()
            cabEdgeList.Clear()

        End If

        ' Both the CSV reader and the writer use the system default encoding, not UTF-8.
        sReader2 = New System.IO.StreamReader(fileCSV, System.Text.Encoding.Default)
        fstream1 = New System.IO.FileStream(Application.StartupPath & "\material_new.3db", IO.FileMode.Append, IO.FileAccess.Write)
        strWriter = New System.IO.StreamWriter(fstream1, System.Text.Encoding.Default)


        ' If any row throws, for example because a configured column index is beyond the row's
        ' length, the streams are closed and the exception is rethrown. The lists keep the rows
        ' added so far, but the save and reload below are skipped.
        Try
        Do While sReader2.EndOfStream = False

            ' Each line is trimmed and split on ";" with no handling of quotes. A semicolon inside
            ' a field therefore shifts every later column.
            a = Trim(sReader2.ReadLine)

            buffarray = Split(a, ";")
            ' The dash replacement always targets the fixed column 4 (posName), whatever
            ' posNameMaterial is set to. The length check only keeps short rows from throwing
            ' here.
            If replaceDashStr <> "" AndAlso buffarray.Length > posName Then
                buffarray(posName) = Replace(buffarray(posName), "-", replaceDashStr)
            End If
            ' Rows with fewer than 30 fields are ignored. This also keeps column indices 0 to 29
            ' in range for the lookups below.
            If buffarray.Length < 30 Then
                a = a

            Else


                ' A row is imported only when its name column is non-empty.
                If posNameMaterial >= 0 AndAlso buffarray(posNameMaterial) <> "" Then
                    ' Texture paths are made relative. A value starting with texturePathName has
                    ' that prefix replaced by ".": with texturePathName "C:\Tex", "C:\Tex\oak.tif"
                    ' becomes ".\oak.tif". Any other path with a drive letter or a UNC path is
                    ' cleared. A bare name such as "oak.tif" becomes ".\oak.tif".
                    If posTextur > -1 Then
                        If buffarray(posTextur) <> "" Then
                            If buffarray(posTextur).StartsWith(texturePathName) Then
                                buffarray(posTextur) = Replace(buffarray(posTextur), texturePathName, ".")
                            Else
                                If buffarray(posTextur).Contains(":\") Then ' Laufwerkssymbol
                                    buffarray(posTextur) = ""
                                ElseIf buffarray(posTextur).StartsWith("\\") Then
                                    buffarray(posTextur) = ""
                                ElseIf buffarray(posTextur).StartsWith(".\") = False Then
                                    buffarray(posTextur) = ".\" & buffarray(posTextur)
                                End If
                            End If
                        End If

                    End If

                    ' Resolves the relative texture under texturePathName\Texturpfad. If ".\oak
                    ' grain.jpg" is missing there but "oak_grain.jpg" exists, the cell becomes
                    ' ".\oak_grain.jpg". If neither file exists, the cell is left as it was.
                    If posTextur > -1 AndAlso buffarray(posTextur) <> "" Then
                        Dim texturDatei = buffarray(posTextur)
                        Dim texturDateiErsatz = Replace(buffarray(posTextur), " ", "_")

                        If texturDatei.StartsWith(".\") Then
                            texturDatei = Replace(texturDatei, ".\", texturePathName & "\" & Texturpfad & "\")
                            texturDateiErsatz = Replace(texturDateiErsatz, ".\", texturePathName & "\" & Texturpfad & "\")

                            If IO.File.Exists(texturDatei) = False And IO.File.Exists(texturDateiErsatz) Then
                                buffarray(posTextur) = Replace(texturDateiErsatz, texturePathName & "\" & Texturpfad & "\", ".\")
                            ElseIf IO.File.Exists(texturDatei) Then
                                buffarray(posTextur) = Replace(texturDatei, texturePathName & "\" & Texturpfad & "\", ".\")
                            End If
                        End If

                    End If


                    ' Rows default to panels (4). A raw length above 100000 together with a
                    ' thickness below 10 marks an edge (1): 150000 and 2 gives an edge, while 2800
                    ' and 19 gives a panel. Val here gets no comma conversion, so "0,8" reads as
                    ' 0.
                    Dim ImportType As Integer = 4
                    If posRawLengthMaterial >= 0 AndAlso posThicknessMaterial >= 0 AndAlso Val(buffarray(posRawLengthMaterial)) > 100000 AndAlso Val(buffarray(posThicknessMaterial)) < 10 Then
                        ImportType = 1
                    End If


                    If posNameMaterial >= 0 Then
                        If ImportType = 4 Or ImportType = 5 Then
                            importCounter += 1

                            verarbeitungsstelle = ""

                            ' The panel name joins the name columns with "_". Composition stops at
                            ' the first part whose position is negative. With posNameMaterial 0
                            ' and posNameMaterial1 3 only, the row "P1;…;…;W" gives "P1_W". A part
                            ' 3 that is set while part 2 is -1 is ignored.
                            If posNameMaterial1 < 0 Then
                                ' Removing before adding makes the last CSV row with a given name
                                ' win. It also keeps one panel per name, and panelUnit starts at
                                ' 0.
                                cabPanelList.RemoveAll(Function(Phase) Phase.panelName = buffarray(posNameMaterial))
                                cabPanelList.Add(New Panels)
                                cabPanelList.Last.panelUnit = 0
                                If posNameMaterial >= 0 Then cabPanelList.Last.panelName = buffarray(posNameMaterial)
                            ElseIf posNameMaterial2 < 0 Then
                                verarbeitungsstelle = buffarray(posNameMaterial) & "_" & buffarray(posNameMaterial1)

                                cabPanelList.RemoveAll(Function(Phase) Phase.panelName = verarbeitungsstelle)
                                cabPanelList.Add(New Panels)
                                cabPanelList.Last.panelUnit = 0
                                If posNameMaterial >= 0 Then cabPanelList.Last.panelName = verarbeitungsstelle

                            ElseIf posNameMaterial3 < 0 Then

                                verarbeitungsstelle = buffarray(posNameMaterial) & "_" & buffarray(posNameMaterial1) & "_" & buffarray(posNameMaterial2)

                                cabPanelList.RemoveAll(Function(Phase) Phase.panelName = verarbeitungsstelle)

                                cabPanelList.Add(New Panels)
                                cabPanelList.Last.panelUnit = 0
                                If posNameMaterial >= 0 Then cabPanelList.Last.panelName = verarbeitungsstelle

                            ElseIf posNameMaterial4 < 0 Then

                                verarbeitungsstelle = buffarray(posNameMaterial) & "_" & buffarray(posNameMaterial1) & "_" & buffarray(posNameMaterial2) & "_" & buffarray(posNameMaterial3)

                                cabPanelList.RemoveAll(Function(Phase) Phase.panelName = verarbeitungsstelle)

                                cabPanelList.Add(New Panels)
                                cabPanelList.Last.panelUnit = 0
                                If posNameMaterial >= 0 Then cabPanelList.Last.panelName = verarbeitungsstelle
                            ElseIf posNameMaterial5 < 0 Then

                                verarbeitungsstelle = buffarray(posNameMaterial) & "_" & buffarray(posNameMaterial1) & "_" & buffarray(posNameMaterial2) & "_" & buffarray(posNameMaterial3) & "_" & buffarray(posNameMaterial4)

                                cabPanelList.RemoveAll(Function(Phase) Phase.panelName = verarbeitungsstelle)

                                cabPanelList.Add(New Panels)
                                cabPanelList.Last.panelUnit = 0
                                If posNameMaterial >= 0 Then cabPanelList.Last.panelName = verarbeitungsstelle
                            Else
                                verarbeitungsstelle = buffarray(posNameMaterial) & "_" & buffarray(posNameMaterial1) & "_" & buffarray(posNameMaterial2) & "_" & buffarray(posNameMaterial3) & "_" & buffarray(posNameMaterial4) & "_" & buffarray(posNameMaterial5)

                                cabPanelList.RemoveAll(Function(Phase) Phase.panelName = verarbeitungsstelle)

                                cabPanelList.Add(New Panels)
                                cabPanelList.Last.panelUnit = 0
                                If posNameMaterial >= 0 Then cabPanelList.Last.panelName = verarbeitungsstelle
                            End If

                            ' Zusatztext is appended to every panel description, not to edge
                            ' descriptions.
                            If posDescriptionMaterial >= 0 Then cabPanelList.Last.panelDescription = buffarray(posDescriptionMaterial) & Zusatztext
                            If posThicknessMaterial >= 0 Then
                                ' Val only reads a dot as the decimal separator, so commas are
                                ' converted first: "18,5" becomes 18.5. Without the conversion it
                                ' would be 18. If the thickness column is off, the thickness is
                                ' 19.
                                cabPanelList.Last.panelThickness = Val(Replace(buffarray(posThicknessMaterial), ",", "."))
                            Else
                                cabPanelList.Last.panelThickness = 19
                            End If
                            If posPriceMaterial >= 0 Then cabPanelList.Last.panelPriceSQM = Val(Replace(buffarray(posPriceMaterial), ",", "."))

                            If posDensityMaterial >= 0 Then cabPanelList.Last.panelDensity = Val(Replace(buffarray(posDensityMaterial), ",", "."))
                            ' The stored texture swaps ".tif" for ".jpg" and inserts the
                            ' subfolder. With Texturpfad "wood", ".\oak.tif" is stored as
                            ' ".\wood\oak.jpg".
                            If posTextur >= 0 Then cabPanelList.Last.panelTexture = Replace(Replace(buffarray(posTextur), ".tif", ".jpg"), ".\", ".\" & Texturpfad & "\")
                            If posRotateableMaterial >= 0 Then
                                cabPanelList.Last.panelRotateable = Val(buffarray(posRotateableMaterial))
                            Else
                                cabPanelList.Last.panelRotateable = 0
                            End If
                            If posRawLengthMaterial >= 0 Then cabPanelList.Last.panelRawLength = Val(Replace(buffarray(posRawLengthMaterial), ",", "."))
                            If posRawWidthMaterial >= 0 Then cabPanelList.Last.panelRawWidth = Val(Replace(buffarray(posRawWidthMaterial), ",", "."))
                            ' A unit column overrides the 0 set at creation. Without a unit
                            ' column, the unit is 4 when the posMatType setting is 5, and 0
                            ' otherwise.
                            If posUnit >= 0 Then cabPanelList.Last.panelUnit = Val(Replace(buffarray(posUnit), ",", "."))
                            If posUnit < 0 Then
                                If posMatType = 5 Then
                                    cabPanelList.Last.panelUnit = 4
                                Else
                                    cabPanelList.Last.panelUnit = 0
                                End If

                            End If

                        ElseIf ImportType = 1 Then

                            ' Edges follow the same rule as panels: any edge with the same name is
                            ' replaced. Edges use only the first name column, never the composed
                            ' name.
                            cabEdgeList.RemoveAll(Function(Phase) Phase.edgeName = buffarray(posNameMaterial))
                            cabEdgeList.Add(New Edges)
                            If posNameMaterial >= 0 Then cabEdgeList.Last.edgeName = buffarray(posNameMaterial)

                            If posDescriptionMaterial >= 0 Then cabEdgeList.Last.edgeDescription = buffarray(posDescriptionMaterial)
                            ' If the thickness column is off, the edge thickness is 1. The price
                            ' column is stored as a per-metre price here, instead of per square
                            ' metre.
                            If posThicknessMaterial >= 0 Then
                                cabEdgeList.Last.edgeThickness = Val(Replace(buffarray(posThicknessMaterial), ",", "."))
                            Else
                                cabEdgeList.Last.edgeThickness = 1
                            End If
                            If posPriceMaterial >= 0 Then cabEdgeList.Last.edgePricePM = Val(Replace(buffarray(posPriceMaterial), ",", "."))
                            If posTextur >= 0 Then

                                ' Repeats the underscore lookup on the already normalised cell
                                ' before building edgeTexture, using the same ".tif" to ".jpg"
                                ' swap and subfolder insertion as panels.
                                Dim Textur = buffarray(posTextur)
                                Dim TexturErsatz = Replace(buffarray(posTextur), " ", "_")

                                If Textur.StartsWith(".\") Then
                                    Textur = Replace(Textur, ".\", texturePathName & "\" & Texturpfad & "\")
                                    TexturErsatz = Replace(TexturErsatz, ".\", texturePathName & "\" & Texturpfad & "\")

                                    If IO.File.Exists(Textur) = False And IO.File.Exists(TexturErsatz) Then
                                        buffarray(posTextur) = Replace(TexturErsatz, texturePathName & "\" & Texturpfad & "\", ".\")
                                    ElseIf IO.File.Exists(Textur) Then
                                        buffarray(posTextur) = Replace(Textur, texturePathName & "\" & Texturpfad & "\", ".\")
                                    End If
                                End If
                                cabEdgeList.Last.edgeTexture = Replace(Replace(buffarray(posTextur), ".tif", ".jpg"), ".\", ".\" & Texturpfad & "\")
                            End If


                            If Val(Replace(buffarray(posRawLengthMaterial), ",", ".")) < 50 Then
                                If posRawLengthMaterial >= 0 Then cabEdgeList.Last.edgeMinWidth = Val(Replace(buffarray(posRawLengthMaterial), ",", "."))
                                If posRawWidthMaterial >= 0 Then cabEdgeList.Last.edgeMaxWidth = Val(Replace(buffarray(posRawWidthMaterial), ",", "."))
                            End If

                        ElseIf ImportType = 2 Then


                            cabVeneerList.RemoveAll(Function(Phase) Phase.veneerName = buffarray(posNameMaterial))
                            cabVeneerList.Add(New Veneers)
                            If posNameMaterial >= 0 Then cabVeneerList.Last.veneerName = buffarray(posNameMaterial)

                            If posDescriptionMaterial >= 0 Then cabVeneerList.Last.veneerDescription = buffarray(posDescriptionMaterial)
                            If posThicknessMaterial >= 0 Then
                                cabVeneerList.Last.veneerThickness = Val(Replace(buffarray(posThicknessMaterial), ",", "."))
                            Else
                                cabVeneerList.Last.veneerThickness = 0
                            End If
                            If posPriceMaterial >= 0 Then cabVeneerList.Last.veneerPriceSQM = Val(Replace(buffarray(posPriceMaterial), ",", "."))
                            If posTextur >= 0 Then cabVeneerList.Last.veneerTexture = buffarray(posTextur)
                            If posRawLengthMaterial >= 0 Then cabVeneerList.Last.veneerRawLength = Val(Replace(buffarray(posRawLengthMaterial), ",", "."))
                            If posRawWidthMaterial >= 0 Then cabVeneerList.Last.veneerRawWidth = Val(Replace(buffarray(posRawWidthMaterial), ",", "."))


                        ElseIf ImportType = 3 Then


                            cabSurfaceList.RemoveAll(Function(Phase) Phase.surfaceName = buffarray(posNameMaterial))
                            cabSurfaceList.Add(New Surfaces)
                            If posNameMaterial >= 0 Then cabSurfaceList.Last.surfaceName = buffarray(posNameMaterial)

                            If posDescriptionMaterial >= 0 Then cabSurfaceList.Last.surfaceDescription = buffarray(posDescriptionMaterial)
                            If posThicknessMaterial >= 0 Then
                                cabSurfaceList.Last.surfaceThickness = Val(Replace(buffarray(posThicknessMaterial), ",", "."))
                            Else
                                cabSurfaceList.Last.surfaceThickness = 0
                            End If
                            If posPriceMaterial >= 0 Then cabSurfaceList.Last.surfacePriceSQM = Val(Replace(buffarray(posPriceMaterial), ",", "."))
                            If posTextur >= 0 Then cabSurfaceList.Last.surfaceTexture = buffarray(posTextur)

                        End If

                    End If

                End If

            End If

        Loop
        Catch
            sReader2.Dispose()
            strWriter.Close()
            fstream1.Close()
            Throw
        End Try
        ' Runs only after every row succeeded. The reader is released before the material lists
        ' are saved and reloaded and the material sets are refilled.
        sReader2.Dispose()
        sReader2 = Nothing
        changeVarsUI.saveMaterial()
        changeVarsUI.loadMaterial()
        Materialset.fillAll()
        strWriter.Close()
        fstream1.Close()

    End Sub

End Module
