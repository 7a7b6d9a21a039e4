' Imports a semicolon-separated material table from Objekte.csv in the application's Valmetra
' folder into the in-memory panel, veneer, surface and edge lists, after backing up the current
' .tcMAT material file as a _bak copy. The type column of each row picks the target list. A row
' replaces any earlier entry with the same name, and texture and edge values are pulled from
' brace-tagged tokens in column 3. Each accepted row is also appended, reshaped, to
' material_new.3db, and saveMaterial, loadMaterial and Materialset.fillAll then run in that order.
' A helper reads one trimmed line for a line-counting loop and flags a body-divider marker on the
' active parameter set.
Imports solriBex.globalVars
Imports solriBex.changeVarsUI
Imports System.IO
Imports System.Text

Partial Module allImports

    Public Sub importValmetraCSV()
        Dim objFileStream As FileStream
        Dim objStreamWriter As StreamWriter
        Dim objStreamReader As StreamReader
        Dim zeileC As Integer = 0
        Dim weiterC As Integer = 0

        ' Zero-based column indexes into each split CSV row; raw length and width further down use
        ' the literal columns 11 and 12.
        Dim typPosition As Integer = 9
        Dim namePosition As Integer = 8
        Dim descPosition As Integer = 12
        Dim dickPosition As Integer = 29
        Dim preisQMPosition As Integer = 26
        Dim dichtePosition As Integer = 21
        Dim untergrundPosition As Integer = 27
        Dim farbePosition As Integer = 28
        Dim rotPosition As Integer = 30
        Dim pictPosition As Integer = 3

        Dim aryF As String()

        ' Tag prefixes searched for inside the picture column; each matching R variable receives
        ' the text after its tag, e.g. "{MPTextur:holz.jpg}" gives textureR ".\holz.jpg".
        Dim textureS As String = "{MPTextur:"
        Dim textureR As String = ""
        Dim kantestaerkeS As String = "{MPminKante:"
        Dim kantestaerkeR As String = ""
        Dim kantenS As String = "{MPmaxKante:"
        Dim kantenR As String = ""

        ' An old backup is deleted first and any failure is ignored, so FileCopy below writes a
        ' fresh copy of the current material file before anything changes.
        If File.Exists(materialPathName & "\" & Replace(materialFileName, ".tcMAT", "_bak.tcMAT")) Then
            Try

                Kill(materialPathName & "\" & Replace(materialFileName, ".tcMAT", "_bak.tcMAT"))


            Catch ex As Exception

            End Try
        End If


        FileCopy(materialPathName & "\" & materialFileName, materialPathName & "\" & Replace(materialFileName, ".tcMAT", "_bak.tcMAT"))

        ' The reader is opened before the Try, so a missing CSV raises before the output file is
        ' opened.
        objStreamReader = New StreamReader(Application.StartupPath + "\Valmetra\Objekte.csv", System.Text.Encoding.Default)
        Try

        ' Append mode keeps earlier content, so each import adds its lines to the end of
        ' material_new.3db.
        objFileStream = New FileStream(Application.StartupPath + "\Valmetra\material_new.3db", FileMode.Append, FileAccess.Write)
        objStreamWriter = New StreamWriter(objFileStream, System.Text.Encoding.Default)
        ' The lists are emptied before reading, so afterwards they hold only rows from this CSV;
        ' cabMaterialsetList is cleared but not refilled here.
        cabMaterialsetList.Clear()
        cabPanelList.Clear()
        cabVeneerList.Clear()
        cabSurfaceList.Clear()
        cabEdgeList.Clear()

        Do Until objStreamReader.EndOfStream
            Dim teil_1 As String = Trim(objStreamReader.ReadLine())

            ' A plain split on ";" with no quote handling, so a semicolon inside a field shifts
            ' every later column.
            aryF = Split(teil_1, ";")

            ' Rows with fewer than 30 fields are neither parsed into the lists nor written out.
            If aryF.Length >= 30 Then
                ' Splitting on "}" leaves each tag as "{Tag:value". The three R values are reset
                ' for each row, so a tag from the previous row does not carry over.
                Dim aryF2 As String() = Split(aryF(pictPosition), "}")

                textureR = "" : kantestaerkeR = "" : kantenR = ""
                For ii = 0 To aryF2.Length - 1
                    If InStr(aryF2(ii), textureS) > 0 Then
                        textureR = ".\" & Replace(aryF2(ii), textureS, "")
                    ElseIf InStr(aryF2(ii), kantestaerkeS) > 0 Then
                        kantestaerkeR = Replace(aryF2(ii), kantestaerkeS, "")
                    ElseIf InStr(aryF2(ii), kantenS) > 0 Then
                        kantenR = Replace(aryF2(ii), kantenS, "")
                    End If
                Next ii
            End If

            ' weiterC becomes 1 only for a recognised type letter, and it decides whether the row
            ' is written to the output file.
            weiterC = 0
            'Prüfen ob Materialtyp unterstützt wird
            If aryF.Length >= 30 Then
                '_____________________________________
                If aryF(typPosition) = "P" Then 'Panel
                    zeileC += 1
                    ' Any entry with the same name is removed first, so the last row with that
                    ' name wins. P and M rows share cabPanelList, so they also replace each other.
                    cabPanelList.RemoveAll(Function(x) x.panelName = aryF(namePosition))
                    cabPanelList.Add(New Panels)
                    cabPanelList.Last.panelUnit = 3
                    cabPanelList.Last.panelName = aryF(namePosition)
                    cabPanelList.Last.panelDescription = aryF(descPosition)
                    ' Commas become dots so that Val, which reads only the invariant format,
                    ' parses "18,5" as 18.5; text Val cannot read gives 0.
                    cabPanelList.Last.panelThickness = Val(Replace(aryF(dickPosition), ",", "."))
                    cabPanelList.Last.panelPriceSQM = Val(Replace(aryF(preisQMPosition), ",", "."))
                    cabPanelList.Last.panelDensity = Val(Replace(aryF(dichtePosition), ",", "."))
                    cabPanelList.Last.panelTexture = textureR
                    cabPanelList.Last.panelRotateable = Val(aryF(rotPosition))
                    cabPanelList.Last.panelRawLength = Val(Replace(aryF(11), ",", "."))
                    cabPanelList.Last.panelRawWidth = Val(Replace(aryF(12), ",", "."))
                    weiterC = 1
                    '_____________________________________
                ElseIf aryF(typPosition) = "M" Then 'Material
                    zeileC += 1
                    'PanelList
                    cabPanelList.RemoveAll(Function(x) x.panelName = aryF(namePosition))
                    cabPanelList.Add(New Panels)
                    ' M rows get unit 4, against 3 for P rows, and store the volume price as well.
                    cabPanelList.Last.panelUnit = 4
                    cabPanelList.Last.panelName = aryF(namePosition)
                    cabPanelList.Last.panelDescription = aryF(descPosition)
                    cabPanelList.Last.panelThickness = Val(Replace(aryF(dickPosition), ",", "."))
                    ' Column 26 is read as a volume price, kept in panelPriceM3, and scaled by
                    ' thickness/1000 to give the area price: 800 with thickness 19 gives 800 ×
                    ' 0.019 = 15.2.
                    cabPanelList.Last.panelPriceSQM = Val(Replace(aryF(preisQMPosition), ",", ".")) * (Val(Replace(aryF(dickPosition), ",", ".")) / 1000)
                    cabPanelList.Last.panelPriceM3 = Val(Replace(aryF(preisQMPosition), ",", "."))
                    cabPanelList.Last.panelDensity = Val(Replace(aryF(dichtePosition), ",", "."))
                    cabPanelList.Last.panelTexture = textureR
                    cabPanelList.Last.panelRotateable = Val(aryF(rotPosition))
                    cabPanelList.Last.panelRawLength = Val(Replace(aryF(11), ",", "."))
                    cabPanelList.Last.panelRawWidth = Val(Replace(aryF(12), ",", "."))
                    weiterC = 1
                    '_____________________________________
                ElseIf aryF(typPosition) = "F" Then 'Furnier
                    zeileC += 1
                    ' Veneers, surfaces and edges get no unit or raw size, and surfaces and edges
                    ' get no density or rotation flag.
                    cabVeneerList.RemoveAll(Function(x) x.veneerName = aryF(namePosition))
                    cabVeneerList.Add(New Veneers)
                    cabVeneerList.Last.veneerName = aryF(namePosition)
                    cabVeneerList.Last.veneerDescription = aryF(descPosition)
                    cabVeneerList.Last.veneerThickness = Val(Replace(aryF(dickPosition), ",", "."))
                    cabVeneerList.Last.veneerPriceSQM = Val(Replace(aryF(preisQMPosition), ",", "."))
                    cabVeneerList.Last.veneerDensity = Val(Replace(aryF(dichtePosition), ",", "."))
                    cabVeneerList.Last.veneerTexture = textureR
                    cabVeneerList.Last.veneerRotateable = Val(aryF(rotPosition))
                    weiterC = 1
                    '_____________________________________
                ElseIf aryF(typPosition) = "O" Then 'Oberflaeche
                    zeileC += 1
                    cabSurfaceList.RemoveAll(Function(x) x.surfaceName = aryF(namePosition))
                    cabSurfaceList.Add(New Surfaces)
                    cabSurfaceList.Last.surfaceName = aryF(namePosition)
                    cabSurfaceList.Last.surfaceDescription = aryF(descPosition)
                    cabSurfaceList.Last.surfaceThickness = Val(Replace(aryF(dickPosition), ",", "."))
                    cabSurfaceList.Last.surfacePriceSQM = Val(Replace(aryF(preisQMPosition), ",", "."))
                    cabSurfaceList.Last.surfaceTexture = textureR
                    weiterC = 1
                    '_____________________________________
                ElseIf aryF(typPosition) = "K" Then 'Kante
                    zeileC += 1
                    cabEdgeList.RemoveAll(Function(x) x.edgeName = aryF(namePosition))
                    cabEdgeList.Add(New Edges)
                    cabEdgeList.Last.edgeName = aryF(namePosition)
                    cabEdgeList.Last.edgeDescription = aryF(descPosition)
                    cabEdgeList.Last.edgeThickness = Val(Replace(aryF(dickPosition), ",", "."))
                    ' For edges the same price column is stored as a price per metre.
                    cabEdgeList.Last.edgePricePM = Val(Replace(aryF(preisQMPosition), ",", "."))
                    cabEdgeList.Last.edgeTexture = textureR
                    weiterC = 1
                    '_____________________________________
                End If
            End If

            '________________________________________________________________________________________________
            If aryF.Length > 29 And weiterC = 1 Then 'Speichern des Materialien in neuer Datei
                ' The output layout is
                ' type;name;description;thickness;;;price;;;;density;untergrund;farbe;rotation,
                ' which gives 14 fields with fixed blanks at positions 4–5 and 7–9.
                Dim a3dbAdd As String = ""
                a3dbAdd = aryF(typPosition) + ";"
                a3dbAdd = a3dbAdd + aryF(namePosition) + ";"
                a3dbAdd = a3dbAdd + aryF(descPosition) + ";"
                If aryF(typPosition) = "K" Then
                    ' For edges, thickness, kantestaerkeR and kantenR are joined with "/" and
                    ' every comma in the result becomes a dot, e.g. "2", "0,5" and "3" become
                    ' "2/0.5/3".
                    a3dbAdd = a3dbAdd + Replace(aryF(dickPosition) + "/" + kantestaerkeR + "/" + kantenR, ",", ".") + ";;;"
                Else
                    a3dbAdd = a3dbAdd + Replace(aryF(dickPosition), ",", ".") + ";;;"
                End If

                ' Price and the columns after it are copied unchanged, commas included.
                a3dbAdd = a3dbAdd + aryF(preisQMPosition) + ";;;;"
                a3dbAdd = a3dbAdd + aryF(dichtePosition) + ";"
                a3dbAdd = a3dbAdd + aryF(untergrundPosition) + ";"
                a3dbAdd = a3dbAdd + aryF(farbePosition) + ";"
                a3dbAdd = a3dbAdd + aryF(rotPosition)
                objStreamWriter.WriteLine(a3dbAdd)
            End If
        Loop
        ' The reader is released before the save and reload steps, and set to Nothing so that
        ' Finally skips it.
        objStreamReader.Dispose()
        objStreamReader = Nothing

        '___________________________________________________________________________________
        saveMaterial()
        ' Runs after saveMaterial and only once every CSV row has been put into the lists.
        loadMaterial()
        Materialset.fillAll()

        '____________________________________________________________________________________________________
        objStreamWriter.Close()
        objFileStream.Close()
        Finally
            ' Also runs when a row throws, so the reader, writer and stream get closed on the
            ' error path as well.
            If objStreamReader IsNot Nothing Then objStreamReader.Dispose()
            If objStreamWriter IsNot Nothing Then objStreamWriter.Close()
            If objFileStream IsNot Nothing Then objFileStream.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads one trimmed line and increments the caller's counter through ByRef; the exact line
    ''' "name:NullItem::BodyDivider" sets cabDetailMS to 2 on the active entry of cabParameterList.
    ''' </summary>
    Private Function readNextLineT3DG(ByRef zeileC As Integer, objStreamReader As StreamReader) As String
        Dim teil_1 As String = Trim(objStreamReader.ReadLine())
        If teil_1 = "name:NullItem::BodyDivider" Then
            cabParameterList(cabParameterActive).cabDetailMS = 2
        End If
        zeileC += 1
        Return teil_1
    End Function


End Module
