Option Strict Off
Option Explicit On

''' <summary>
''' All write routines append to the file held in the module fields: one P row per cabinet, then
''' part rows and fitting rows as quoted CSV. exportHEYKITCHEN builds its JSON order separately.
''' </summary>
Module exportValmetra

    Dim fso As System.IO.FileStream 'TxtDatei für Name, Größe usw.
    Dim wo As System.IO.StreamWriter 'TxtDatei für Name, Größe usw.
    ''' <summary>
    ''' TZ is the three characters "," and it closes the current quoted field, separates, and opens
    ''' the next. Every line starts and ends with a lone quote, so all fields come out quoted, e.g.
    ''' "P","1","2".
    ''' </summary>
    Dim TZ As String = """,""" 'Trennzeichen für die CSV-Datei

    Public Sub openValmetraFile(ByVal saveFile As String)
        If System.IO.File.Exists(saveFile) Then 'Existiert die Datei?
            Kill(saveFile) 'Datei löschen (um die Datei danach neu zu erstellen)
        End If

        ' FileMode.Create also truncates an existing file. The stream stays in module fields until
        ' closeValmetraFile, so every write needs openValmetraFile first, and only one file can be
        ' open at a time.
        fso = New System.IO.FileStream(saveFile, IO.FileMode.Create, IO.FileAccess.Write) 'Schreibzugriff auf die Datei festlegen
        ' Encoding.Default on .NET Framework is the machine's ANSI code page, so umlauts are
        ' written in that code page and the bytes depend on the machine's settings.
        wo = New System.IO.StreamWriter(fso, System.Text.Encoding.Default) 'Verarbeitungszugriff festlegen
    End Sub

    Public Sub closeValmetraFile()
        ' Closing the writer flushes its buffer; lines written earlier are not certain to reach
        ' the file before this.
        wo.Close() 'Verbindung zur Datei Trennen
        fso.Close() 'Verbindung zur Datei Trennen
    End Sub

    Public Sub writePosition(ByVal cabID As Integer)
        ' Out-of-range indices are skipped without output. writeTeilDataGrid passes the
        ' cabinet row's own index, which is never below 0.
        If cabID > cabParameterList.Count - 1 Or cabID < 0 Then Exit Sub
        'Nach Valmetra muss als erstes eine Zeile mit "P" für den Kopfdatensatz stehen

        Dim entryCAB As String = cabParameterList(cabID).cabName & "_" & cabID + 1
        ' The name is cabName_number, e.g. "Oberschrank_3" for cabID 2. & binds looser than +, so
        ' the number is added before joining. Without a name it falls back to "Korpus3".
        If cabParameterList(cabID).cabName = "" Then
            entryCAB = "Korpus" & cabID + 1
        End If
        ' The position row has 8 fields: "P", the 1-based number, amount, empty, price, empty,
        ' name, and an empty last field. The price is turned to text with the current culture and
        ' a comma is then replaced by a dot, so 12,5 under a German culture is written as 12.5.
        wo.WriteLine("""" & "P" & TZ & (cabID + 1).ToString & TZ & cabParameterList(cabID).cabAmount & TZ & TZ & Replace(cabParameterList(cabID).cabPrice.ToString, ",", ".") & TZ & TZ & entryCAB & TZ & """")

    End Sub

    Public Sub writeTeilCabParts(ByVal cabID As Integer, ByVal partID As Integer) 'ohne Datagrid - aus Teile-Datenbank
        Dim entry As String = """"

        Dim tCabPartName As String = INI.Lesen("Valmetra", "KurzzeichenTeil", iniTelteDex)
        If tCabPartName = "" Then tCabPartName = "T"
        Dim tCabPartTitle As String = cabParameterList(cabID).cabPartList(partID).partListArray(1) 'Bauteilbezeichnung
        Dim matGRP As String = "8"
        ' Part types below 990 go to group "8", 990 and above to "9". A ValmetraGroupID entry
        ' keyed by the part title overrides both.
        If cabParameterList(cabID).cabPartList(partID).partType < 990 Then matGRP = "8" Else matGRP = "9"
        If INI.Lesen("ValmetraGroupID", tCabPartTitle, iniTelteDex) <> "" Then matGRP = INI.Lesen("ValmetraGroupID", tCabPartTitle, iniTelteDex) 'wenn .ini Eintrag vorhanden, dann überschreiben
        ' The mapped value replaces the title in the title field and in the name checks below.
        If INI.Lesen("ValmetraMatID", tCabPartTitle, iniTelteDex) <> "" Then tCabPartTitle = INI.Lesen("ValmetraMatID", tCabPartTitle, iniTelteDex) 'wenn .ini Eintrag vorhanden, dann überschreiben

        entry = entry & tCabPartName
        entry = entry & TZ & ""
        entry = entry & TZ & cabParameterList(cabID).cabPartList(partID).partListArray(0)
        entry = entry & TZ & matGRP
        entry = entry & TZ & cabParameterList(cabID).cabPartList(partID).partListArray(5) 'Material
        entry = entry & TZ & valFromStringAsString(cabParameterList(cabID).cabPartList(partID).partListArray(2), 1) 'Depth
        entry = entry & TZ & valFromStringAsString(cabParameterList(cabID).cabPartList(partID).partListArray(3), 1) 'Width
        entry = entry & TZ & valFromStringAsString(cabParameterList(cabID).cabPartList(partID).partListArray(4), 1) 'Height
        entry = entry & TZ & tCabPartTitle
        ' Part rows have 17 fields: kind, ID, name, group, material, depth, width, height, title,
        ' front/back edges, other edges, two empty fields, CNC1, CNC2, WL and WR.
        ' writeTeilDataGrid and writeBeschlagDataGrid write the same layout, so a field added here
        ' has to be added there as well.
        entry = entry & TZ

        ' Front/back edge codes from indices 18 to 21 are appended with a leading space and
        ' letter, e.g. " v1 h1". The field stays empty when all four are empty.
        If cabParameterList(cabID).cabPartList(partID).partListArray(18) <> "" Then entry = entry & " v" & cabParameterList(cabID).cabPartList(partID).partListArray(18)
        If cabParameterList(cabID).cabPartList(partID).partListArray(19) <> "" Then entry = entry & " h" & cabParameterList(cabID).cabPartList(partID).partListArray(19)
        If cabParameterList(cabID).cabPartList(partID).partListArray(20) <> "" Then entry = entry & " v" & cabParameterList(cabID).cabPartList(partID).partListArray(20)
        If cabParameterList(cabID).cabPartList(partID).partListArray(21) <> "" Then entry = entry & " h" & cabParameterList(cabID).cabPartList(partID).partListArray(21)
        entry = entry & TZ

        ' Edge letters u and o swap their sources when startPelraTo is set, the part is a left side,
        ' inner left side or top bottom (or has CNC only from below), and it carries an M3 mark.
        ' The name test uses the title after the ValmetraMatID override above. A remapped title
        ' therefore matches only if the mapped text equals one of these names, while
        ' partHasOnlyBottomCNC still applies.
        If startPelraTo = True And (tCabPartTitle = nameSeiteLinks Or tCabPartTitle = nameSeiteInnenLinks Or tCabPartTitle = nameBodenOben Or cabParameterList(cabID).cabPartList(partID).partHasOnlyBottomCNC) Then
            'Überprüfen, ob es eine M3 Drillung ist und keine Nut erkennbar ist
            'Bei Teil "Seite links" und "Seite links innen" wird eine Drillung * 3 (wegen M3 in CAB-Bearbeitung) bzw. als Nutintervall gefordert, sollte es
            'eine Nut sein, werden die Vorderkanten CNC-Maße bei *2 in "Bohrungen/Nuten vorhanden."

            Dim hasM3Drilling As Boolean = False
            If hasM3Drilling = False Then
                For Each tDrilling In cabParameterList(cabID).cabPartList(partID).partDrillings
                    If tDrilling.drillFace = 1001 Then
                        hasM3Drilling = True
                        Exit For
                    End If
                Next
            End If
            ' The groove scan runs only when no drilling on face 1001 was found. Either such a
            ' drilling or a groove pointing along -x or +z counts as the M3 mark.
            If hasM3Drilling = False Then
                For Each tGroove In cabParameterList(cabID).cabPartList(partID).partGrooves
                    If tGroove.grooveDirection.x = -1 Or tGroove.grooveDirection.z = 1 Then
                        hasM3Drilling = True
                        Exit For
                    End If
                Next
            End If

            ' With the mark, index 9 is written as u and 15 as o. Without it, 15 is u and 9 is o.
            ' Indices 6 and 12 stay l and r in both cases.
            If hasM3Drilling = True Then 'Nut erkannt = überprüfen
                If cabParameterList(cabID).cabPartList(partID).partListArray(9) <> "" Then entry = entry & " u" & cabParameterList(cabID).cabPartList(partID).partListArray(9) 'U-S above (Unterschrank)
                If cabParameterList(cabID).cabPartList(partID).partListArray(15) <> "" Then entry = entry & " o" & cabParameterList(cabID).cabPartList(partID).partListArray(15) 'B-S oben
                If cabParameterList(cabID).cabPartList(partID).partListArray(6) <> "" Then entry = entry & " l" & cabParameterList(cabID).cabPartList(partID).partListArray(6) 'links L-V
                If cabParameterList(cabID).cabPartList(partID).partListArray(12) <> "" Then entry = entry & " r" & cabParameterList(cabID).cabPartList(partID).partListArray(12) 'rechts R-V
            Else
                If cabParameterList(cabID).cabPartList(partID).partListArray(15) <> "" Then entry = entry & " u" & cabParameterList(cabID).cabPartList(partID).partListArray(15) 'U-S above (Unterschrank)
                If cabParameterList(cabID).cabPartList(partID).partListArray(9) <> "" Then entry = entry & " o" & cabParameterList(cabID).cabPartList(partID).partListArray(9) 'B-S oben
                If cabParameterList(cabID).cabPartList(partID).partListArray(6) <> "" Then entry = entry & " l" & cabParameterList(cabID).cabPartList(partID).partListArray(6) 'links L-V
                If cabParameterList(cabID).cabPartList(partID).partListArray(12) <> "" Then entry = entry & " r" & cabParameterList(cabID).cabPartList(partID).partListArray(12) 'rechts R-V
            End If
        ElseIf cabParameterList(cabID).cabPartList(partID).partListArray(1) = nameSystemDrawerboxBack And INI.Lesen("Valmetra", "swapEdgeOL", iniTelteDex) = "1" Then 'Schubkastensystem Rückwand Kanten vertauschen
            If cabParameterList(cabID).cabPartList(partID).partListArray(15) <> "" Then entry = entry & " u" & cabParameterList(cabID).cabPartList(partID).partListArray(15) 'U-S above (Unterschrank)
            If cabParameterList(cabID).cabPartList(partID).partListArray(9) <> "" Then entry = entry & " l" & cabParameterList(cabID).cabPartList(partID).partListArray(9) 'B-S = links
            If cabParameterList(cabID).cabPartList(partID).partListArray(6) <> "" Then entry = entry & " o" & cabParameterList(cabID).cabPartList(partID).partListArray(6) 'L-V = oben
            If cabParameterList(cabID).cabPartList(partID).partListArray(12) <> "" Then entry = entry & " r" & cabParameterList(cabID).cabPartList(partID).partListArray(12) 'R-V
        Else
            If cabParameterList(cabID).cabPartList(partID).partListArray(15) <> "" Then entry = entry & " u" & cabParameterList(cabID).cabPartList(partID).partListArray(15) 'U-S above (Unterschrank)
            If cabParameterList(cabID).cabPartList(partID).partListArray(9) <> "" Then entry = entry & " o" & cabParameterList(cabID).cabPartList(partID).partListArray(9) 'B-S oben
            If cabParameterList(cabID).cabPartList(partID).partListArray(6) <> "" Then entry = entry & " l" & cabParameterList(cabID).cabPartList(partID).partListArray(6) 'links L-V
            If cabParameterList(cabID).cabPartList(partID).partListArray(12) <> "" Then entry = entry & " r" & cabParameterList(cabID).cabPartList(partID).partListArray(12) 'rechts R-V
        End If

        ' Together with the next line this leaves two empty fields (edges to CAD,
        ' drillings/grooves present) before CNC1, matching the fitting rows.
        entry = entry & TZ 'Kantenmaterialien nach CAD übergeben?
        entry = entry & TZ
        ' CNCNoPath "1" switches the CNC sources from indices 32/33 to 70/71. The keys CNC1= and
        ' CNC2= are the same either way.
        If INI.Lesen("Valmetra", "CNCNoPath", iniTelteDex) = "1" Then 'CNC Daten übertragen (im XML)
            entry = entry & TZ & "CNC1=" & cabParameterList(cabID).cabPartList(partID).partListArray(70) 'xml
            entry = entry & TZ & "CNC2=" & cabParameterList(cabID).cabPartList(partID).partListArray(71) 'xml
        Else
            entry = entry & TZ & "CNC1=" & cabParameterList(cabID).cabPartList(partID).partListArray(32) 'xml
            entry = entry & TZ & "CNC2=" & cabParameterList(cabID).cabPartList(partID).partListArray(33) 'xml

        End If
        ' WL is taken from index 27 and WR from index 25.
        entry = entry & TZ & "WL=" & cabParameterList(cabID).cabPartList(partID).partListArray(27) 'Verdeckung Wand links
        entry = entry & TZ & "WR=" & cabParameterList(cabID).cabPartList(partID).partListArray(25) 'Verdeckung Wand rechts

        entry = entry & """"
        wo.WriteLine(entry)
    End Sub

    Public Sub writeTeilDataGrid(ByVal rowC As Integer) 'mit Datagrid
        Dim entry As String = """"
        Dim tPosName As String = TelteDex2017.DataGridView1.Item(0, rowC).Value
        Dim tCabPartTitle As String = TelteDex2017.DataGridView1.Item(6, rowC).Value

        ' An empty column 0 marks a fitting row. It is written by writeBeschlagDataGrid only if
        ' column 6 has a title; otherwise the row produces no output.
        If tPosName = "" Then 'ist eine Bauteilauslistung
            If TelteDex2017.DataGridView1.Item(6, rowC).Value <> "" Then 'falls hier keine BauteilBezeichnung vorliegt, dann überspringen (z.B. bei Beschlagzubehör)
                writeBeschlagDataGrid(rowC)
            End If
            Exit Sub
        End If

        Dim tText() As String = Split(TelteDex2017.DataGridView1.Item(0, rowC).Value, "_") 'cabParameters Namen auslesen
        ' Column 0 holds "cabinet_part" counting from 1, e.g. "3_5" gives cabIndex 2 and
        ' cabPartIndex 4. A name Val cannot read yields -1, and the row is skipped below.
        Dim cabIndex As Integer = Val(tText.First) - 1
        Dim cabPartIndex As Integer = Val(tText.Last) - 1
        If cabIndex < 0 Or cabPartIndex < 0 Then Exit Sub
        ' A name without underscore, e.g. "3", marks a cabinet row, and First and Last are then
        ' the same token. The header number is taken from this row's own name, so "3" gives
        ' writePosition(2).
        If tText.Length = 1 Then 'notwendig um immer alle Korpusse exportieren zu können
            writePosition(cabIndex)
            Exit Sub
        End If

        Dim tCabPartName As String = INI.Lesen("Valmetra", "KurzzeichenTeil", iniTelteDex)
        If tCabPartName = "" Then tCabPartName = "T"

        Dim tCabPartTitle2 As String = cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(1) 'Bauteilbezeichnung
        Dim matGRP As String = "8"
        If cabParameterList(cabIndex).cabPartList(cabPartIndex).partType < 990 Then matGRP = "8" Else matGRP = "9"
        If INI.Lesen("ValmetraGroupID", tCabPartTitle2, iniTelteDex) <> "" Then matGRP = INI.Lesen("ValmetraGroupID", tCabPartTitle2, iniTelteDex) 'wenn .ini Eintrag vorhanden, dann überschreiben
        ' The override applies only when Val of the ini value is 0, that is, text not starting
        ' with a nonzero number: "GRIFF" is used, "123" is ignored. A value of "0" is taken as the
        ' title here, while writeBeschlagDataGrid falls back to the grid title for it.
        ' writeTeilCabParts takes any non-empty value.
        If INI.Lesen("ValmetraMatID", tCabPartTitle2, iniTelteDex) <> "" And Val(INI.Lesen("ValmetraMatID", tCabPartTitle2, iniTelteDex)) = 0 Then tCabPartTitle2 = INI.Lesen("ValmetraMatID", tCabPartTitle2, iniTelteDex) 'wenn .ini Eintrag vorhanden, dann überschreiben

        entry = entry & tCabPartName
        entry = entry & TZ & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(36)
        entry = entry & TZ & TelteDex2017.DataGridView1.Item(1, rowC).Value
        entry = entry & TZ & matGRP
        ' Titles starting with nameHandle, compared case-insensitively, get the fixed material
        ' "GRN" instead of the part's material.
        If tCabPartTitle2.ToUpper.StartsWith(nameHandle.ToUpper) Then entry = entry & TZ & "GRN" Else entry = entry & TZ & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(5)
        entry = entry & TZ & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(2) 'Depth
        entry = entry & TZ & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(3) 'Width
        entry = entry & TZ & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(4) 'Height
        entry = entry & TZ & tCabPartTitle2
        entry = entry & TZ

        If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(18) <> "" Then entry = entry & " v" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(18)
        If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(19) <> "" Then entry = entry & " h" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(19)
        If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(20) <> "" Then entry = entry & " v" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(20)
        If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(21) <> "" Then entry = entry & " h" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(21)
        entry = entry & TZ


        ' Same rule as in writeTeilCabParts, but the title is the one after this routine's own
        ' ValmetraMatID override.
        If startPelraTo = True And (tCabPartTitle2 = nameSeiteLinks Or tCabPartTitle2 = nameSeiteInnenLinks Or tCabPartTitle2 = nameBodenOben Or cabParameterList(cabIndex).cabPartList(cabPartIndex).partHasOnlyBottomCNC) Then
            'Überprüfen, ob es eine M3 Drillung ist und keine Nut erkennbar ist
            'Bei Teil "Seite links" und "Seite links innen" wird eine Drillung * 3 (wegen M3 in CAB-Bearbeitung) bzw. als Nutintervall gefordert, sollte es
            'eine Nut sein, werden die Vorderkanten CNC-Maße bei *2 in "Bohrungen/Nuten vorhanden."

            Dim hasM3Drilling As Boolean = False
            If hasM3Drilling = False Then
                For Each tDrilling In cabParameterList(cabIndex).cabPartList(cabPartIndex).partDrillings
                    If tDrilling.drillFace = 1001 Then 'spezialId für M3 Element in grDrilling (cabParts)
                        hasM3Drilling = True
                        Exit For
                    End If
                Next
            End If
            If hasM3Drilling = False Then
                For Each tGroove In cabParameterList(cabIndex).cabPartList(cabPartIndex).partGrooves
                    If tGroove.grooveDirection.x = -1 Or tGroove.grooveDirection.z = 1 Then
                        hasM3Drilling = True
                        Exit For
                    End If
                Next
            End If

            If hasM3Drilling = True Then 'Nut erkannt = überprüfen
                If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(9) <> "" Then entry = entry & " u" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(9) 'U-S above (Unterschrank)
                If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(15) <> "" Then entry = entry & " o" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(15) 'B-S oben
                If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(6) <> "" Then entry = entry & " l" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(6) 'links L-V
                If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(12) <> "" Then entry = entry & " r" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(12) 'rechts R-V
            Else
                If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(15) <> "" Then entry = entry & " u" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(15) 'U-S above (Unterschrank)
                If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(9) <> "" Then entry = entry & " o" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(9) 'B-S oben
                If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(6) <> "" Then entry = entry & " l" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(6) 'links L-V
                If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(12) <> "" Then entry = entry & " r" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(12) 'rechts R-V
            End If
        ElseIf cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(1) = nameSystemDrawerboxBack And INI.Lesen("Valmetra", "swapEdgeOL", iniTelteDex) = "1" Then 'Schubkastensystem Rückwand Kanten vertauschen
            If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(15) <> "" Then entry = entry & " u" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(15) 'U-S above (Unterschrank)
            If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(9) <> "" Then entry = entry & " l" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(9) 'B-S = links
            If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(6) <> "" Then entry = entry & " o" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(6) 'L-V = oben
            If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(12) <> "" Then entry = entry & " r" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(12) 'R-V
        Else
            If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(15) <> "" Then entry = entry & " u" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(15) 'U-S above (Unterschrank)
            If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(9) <> "" Then entry = entry & " o" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(9) 'B-S oben
            If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(6) <> "" Then entry = entry & " l" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(6) 'links L-V
            If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(12) <> "" Then entry = entry & " r" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(12) 'rechts R-V
        End If

        entry = entry & TZ 'Kantenmaterialien nach CAD übergeben?
        entry = entry & TZ
        If INI.Lesen("Valmetra", "CNCNoPath", iniTelteDex) = "1" Then 'CNC Daten übertragen (im XML)
            entry = entry & TZ & "CNC1=" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(70) 'xml
            entry = entry & TZ & "CNC2=" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(71) 'xml
        Else
            entry = entry & TZ & "CNC1=" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(32) 'xml
            entry = entry & TZ & "CNC2=" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(33) 'xml

        End If
        entry = entry & TZ & "WL=" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(27) 'Verdeckung Wand links
        entry = entry & TZ & "WR=" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(25) 'Verdeckung Wand rechts

        entry = entry & """"
        wo.WriteLine(entry)
    End Sub

    ''' <summary>
    ''' Keller layout: the kind is always "A" and rows have 14 fields. There are no position header
    ''' rows and no fitting rows, and names without an underscore are skipped.
    ''' </summary>
    Public Sub writeTeilDataGridKellerSpezial(ByVal rowC As Integer) 'Keller Sonderzubehör: für alle externen Bauteile
        Dim entry As String = """"
        Dim tPosName As String = TelteDex2017.DataGridView1.Item(0, rowC).Value
        Dim tCabPartTitle As String = TelteDex2017.DataGridView1.Item(6, rowC).Value

        If tPosName = "" Then Exit Sub
        Dim tText() As String = Split(TelteDex2017.DataGridView1.Item(0, rowC).Value, "_") 'cabParameters Namen auslesen
        Dim cabIndex As Integer = Val(tText.First) - 1
        Dim cabPartIndex As Integer = Val(tText.Last) - 1
        If cabIndex < 0 Or cabPartIndex < 0 Then Exit Sub

        If tText.Length = 1 Then Exit Sub

        Dim tCabPartName As String = "A"

        entry = entry & tCabPartName
        entry = entry & TZ & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(36) 'ID
        entry = entry & TZ & TelteDex2017.DataGridView1.Item(1, rowC).Value 'Einlegemuster
        entry = entry & TZ & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(5) 'Material
        entry = entry & TZ & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(2) 'Depth
        entry = entry & TZ & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(3) 'Width
        entry = entry & TZ & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(4) 'Height

        ' Each edge is written only as a flag: "k" when its source index has any value (12, 6, 9,
        ' 15 for Laenge1, Laenge2, Breite1, Breite2), empty otherwise.
        If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(12) <> "" Then
            entry = entry & TZ & "Laenge1=k"
        Else
            entry = entry & TZ & "Laenge1="
        End If
        If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(6) <> "" Then
            entry = entry & TZ & "Laenge2=k"
        Else
            entry = entry & TZ & "Laenge2="
        End If
        If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(9) <> "" Then
            entry = entry & TZ & "Breite1=k"
        Else
            entry = entry & TZ & "Breite1="
        End If
        If cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(15) <> "" Then
            entry = entry & TZ & "Breite2=k"
        Else
            entry = entry & TZ & "Breite2="
        End If

        entry = entry & TZ & "Beschreibung Kundenausdruck (T-Zeile)=" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(1)
        entry = entry & TZ & "CNCPfad1=" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(32) 'xml
        entry = entry & TZ & "CNCPfad2=" & cabParameterList(cabIndex).cabPartList(cabPartIndex).partListArray(33) 'xml

        entry = entry & """"
        wo.WriteLine(entry)
    End Sub

    Public Sub writeBeschlagDataGrid(ByVal rowC As Integer) 'mit Datagrid (nur Beschlagzubehör)
        Dim entry As String = """"
        Dim tText() As String = Split(TelteDex2017.DataGridView1.Item(3, rowC).Value, "_") 'Menge ist in Spalte 3

        Dim tCabPartName As String = INI.Lesen("Valmetra", "KurzzeichenTeil", iniTelteDex)
        If tCabPartName = "" Then tCabPartName = "T"

        Dim tCabPartTitle As String = TelteDex2017.DataGridView1.Item(6, rowC).Value 'Bauteilbezeichnung
        ' A value of "0" passes the Val test and is then reset to the grid title, so "0" in the
        ' ini means no mapping for this fitting.
        If INI.Lesen("ValmetraMatID", tCabPartTitle, iniTelteDex) <> "" And Val(INI.Lesen("ValmetraMatID", tCabPartTitle, iniTelteDex)) = 0 Then 'wenn .ini Eintrag vorhanden, dann überschreiben
            tCabPartTitle = INI.Lesen("ValmetraMatID", tCabPartTitle, iniTelteDex)

            If tCabPartTitle = "0" Then
                tCabPartTitle = TelteDex2017.DataGridView1.Item(6, rowC).Value 'Bauteilbezeichnung
            End If
        End If

        entry = entry & tCabPartName 'Kurzzeichen
        entry = entry & TZ 'ID
        entry = entry & TZ & TelteDex2017.DataGridView1.Item(1, rowC).Value 'bei Beschlagzubehör Beschreibung aus Spalte 1
        ' An entry BeschlagKurzzeichen in the ValmetraMatID section replaces the default type
        ' "BESCH".
        If INI.Lesen("ValmetraMatID", "BeschlagKurzzeichen", iniTelteDex) <> "" Then
            entry = entry & TZ & INI.Lesen("ValmetraMatID", "BeschlagKurzzeichen", iniTelteDex) 'Bauteiltyp
        Else
            entry = entry & TZ & "BESCH" 'Bauteiltyp
        End If
        ' The title fills both the material and the description field. The quantity from column 3
        ' sits where part rows carry the depth.
        entry = entry & TZ & tCabPartTitle 'Material
        entry = entry & TZ & TelteDex2017.DataGridView1.Item(3, rowC).Value 'Menge
        entry = entry & TZ 'Breite nicht berücksichtigt
        entry = entry & TZ 'Höhe nicht berücksichtigt
        entry = entry & TZ & tCabPartTitle 'Beschreibung
        entry = entry & TZ 'Kanten vorne/hinten
        entry = entry & TZ 'Kanten unten/oben/links/rechts
        entry = entry & TZ 'Kanten nach CAD übergeben
        entry = entry & TZ 'Bohrungen/Nuten vorhanden
        entry = entry & TZ & "CNC1=" 'als xml-Datei übergeben
        entry = entry & TZ & "CNC2=" 'als xml-Datei übergeben

        entry = entry & TZ & "WL=" 'Verdeckung Wand links
        entry = entry & TZ & "WR=" 'Verdeckung Wand rechts
        entry = entry & """"
        wo.WriteLine(entry)
    End Sub

    Public Sub exportAllCabParts(ByVal saveFileName As String) 'Übergabefunktion - Export ohne Datagrid

        openValmetraFile(saveFileName)

        ' maxCab is inclusive and cabParameterList(cab) is indexed directly, so maxCab must not
        ' exceed cabParameterList.Count - 1. Each cabinet's P row goes out before its part rows.
        For cab = 0 To maxCab
            writePosition(cab)
            For part = 0 To cabParameterList(cab).cabPartList.Count - 1
                writeTeilCabParts(cab, part)
            Next
        Next

        closeValmetraFile()
    End Sub

    Public Sub exportAllDataGrid(ByVal saveFileName As String) 'Übergabefunktion - Export mit Datagrid

        openValmetraFile(saveFileName)

        For x = 0 To TelteDex2017.DataGridView1.Rows.Count - 1
            ' The value "Keller" of KurzzeichenTeil selects the Keller layout for every row. With
            ' it, writeTeilDataGrid is never called.
            If INI.Lesen("Valmetra", "KurzzeichenTeil", iniTelteDex) = "Keller" Then
                writeTeilDataGridKellerSpezial(x)
            Else
                writeTeilDataGrid(x)
            End If
        Next
        closeValmetraFile()
    End Sub

    Public Sub exportHEYKITCHEN()
        Dim jsonExport As String = "{" ' json-Datei aufbereiten

        'Header-Bereich//////////////////////////////////////////////////////////
        jsonExport = jsonExport & """order"": {"
        ' balance and price are sent as JSON strings, not numbers.
        jsonExport = jsonExport & """balance"": ""1000"","
        jsonExport = jsonExport & """externalId"": " & """" & jsonEscape(heyKitchenVals("externalId")) & """" & ","
        'Kunden-Bereich///////////////////////////////////////////////////////////
        jsonExport = jsonExport & """customer"": {"
        jsonExport = jsonExport & """salutation"": " & """" & jsonEscape(heyKitchenVals("customer_salutation")) & """" & ","
        jsonExport = jsonExport & """firstName"": " & """" & jsonEscape(heyKitchenVals("customer_firstName")) & """" & ","
        jsonExport = jsonExport & """lastName"": " & """" & jsonEscape(heyKitchenVals("customer_lastName")) & """" & ","
        jsonExport = jsonExport & """mail"": " & """" & jsonEscape(heyKitchenVals("customer_mail")) & """" & ","
        jsonExport = jsonExport & """zip"": " & """" & jsonEscape(heyKitchenVals("customer_zip")) & """" & ","
        jsonExport = jsonExport & """city"": " & """" & jsonEscape(heyKitchenVals("customer_city")) & """" & ","
        jsonExport = jsonExport & """street"": " & """" & jsonEscape(heyKitchenVals("customer_street")) & """" & ","
        jsonExport = jsonExport & """streetNo"": " & """" & jsonEscape(heyKitchenVals("customer_streetNo")) & """" & ","
        ' Val makes the floor a JSON number; empty or non-numeric text becomes 0.
        jsonExport = jsonExport & """floor"": " & Val(heyKitchenVals("customer_floor")) & ","
        'HARDCODED
        jsonExport = jsonExport & """hasElevator"": true,"
        jsonExport = jsonExport & """phone"": " & """" & jsonEscape(heyKitchenVals("customer_phone")) & """" & ","
        jsonExport = jsonExport & """mobile"": " & """" & jsonEscape(heyKitchenVals("customer_mobile")) & """" & ","
        'HARDCODED, auf 0
        jsonExport = jsonExport & """parking"": 0,"
        jsonExport = jsonExport & """comment"": " & """" & jsonEscape(heyKitchenVals("customer_comment")) & """"
        jsonExport = jsonExport & "},"
        'InvoiceAddress-Bereich//////////////////////////////////////////////////
        jsonExport = jsonExport & """invoiceAddress"": {"
        jsonExport = jsonExport & """firstName"": " & """" & jsonEscape(heyKitchenVals("invoiceAddress_firstName")) & """" & ","
        jsonExport = jsonExport & """lastName"": " & """" & jsonEscape(heyKitchenVals("invoiceAddress_lastName")) & """" & ","
        jsonExport = jsonExport & """zip"": " & """" & jsonEscape(heyKitchenVals("invoiceAddress_zip")) & """" & ","
        jsonExport = jsonExport & """city"": " & """" & jsonEscape(heyKitchenVals("invoiceAddress_city")) & """" & ","
        jsonExport = jsonExport & """street"": " & """" & jsonEscape(heyKitchenVals("invoiceAddress_street")) & """" & ","
        jsonExport = jsonExport & """streetNo"": " & """" & jsonEscape(heyKitchenVals("invoiceAddress_streetNo")) & """"
        jsonExport = jsonExport & "},"
        'loadingAddress-Bereich////////////////////////////////////////////////////
        jsonExport = jsonExport & """loadingAddress"": {"
        jsonExport = jsonExport & """name"": " & """" & jsonEscape(heyKitchenVals("loadingAddress_name")) & """" & ","
        jsonExport = jsonExport & """contactName"": " & """" & jsonEscape(heyKitchenVals("loadingAddress_contactName")) & """" & ","
        jsonExport = jsonExport & """contactPhone"": " & """" & jsonEscape(heyKitchenVals("loadingAddress_contactPhone")) & """" & ","
        jsonExport = jsonExport & """comment"": " & """" & jsonEscape(heyKitchenVals("loadingAddress_comment")) & """" & ","
        jsonExport = jsonExport & """zip"": " & """" & jsonEscape(heyKitchenVals("loadingAddress_zip")) & """" & ","
        jsonExport = jsonExport & """city"": " & """" & jsonEscape(heyKitchenVals("loadingAddress_city")) & """" & ","
        jsonExport = jsonExport & """street"": " & """" & jsonEscape(heyKitchenVals("loadingAddress_street")) & """" & ","
        jsonExport = jsonExport & """streetNo"": " & """" & jsonEscape(heyKitchenVals("loadingAddress_streetNo")) & """"
        jsonExport = jsonExport & "},"
        'services-Bereich///////////////////////////////////////////////////////
        jsonExport = jsonExport & """services"": ["
        jsonExport = jsonExport & "{"
        jsonExport = jsonExport & """type"": " & """" & jsonEscape(heyKitchenVals("services_type")) & """" & ","
        jsonExport = jsonExport & """externalId"": " & """" & jsonEscape(heyKitchenVals("services_externalId")) & """" & ","
        jsonExport = jsonExport & """comment"": " & """" & jsonEscape(heyKitchenVals("services_comment")) & """" & ","
        jsonExport = jsonExport & """desiredWeek"": " & """" & jsonEscape(heyKitchenVals("services_desiredWeek")) & """" & ","
        jsonExport = jsonExport & """desiredDate"": " & """" & jsonEscape(heyKitchenVals("services_desiredDate")) & """" & ","
        jsonExport = jsonExport & """desiredExecutionTime"": " & """" & jsonEscape(heyKitchenVals("services_desiredExecutionTime")) & """" & ","
        jsonExport = jsonExport & """desiredAssemblyTime"": " & """" & jsonEscape(heyKitchenVals("services_desiredAssemblyTime")) & """" & ","

        'options-Bereich////////////////////////////////////////////////////////
        jsonExport = jsonExport & """options"": {"
        jsonExport = jsonExport & """price"": ""1000"","
        'HARDCODED 3
        jsonExport = jsonExport & """runningMeterBottom"": 3,"
        jsonExport = jsonExport & """wallUnit"": true,"
        jsonExport = jsonExport & """withoutGrip"": true,"
        jsonExport = jsonExport & """nicheTrim"": false,"
        jsonExport = jsonExport & """nicheMeasurement"": false,"
        jsonExport = jsonExport & """exhaustHood"": false,"
        'HARDCODED
        jsonExport = jsonExport & """installElectric"": true,"
        jsonExport = jsonExport & """installWater"": false,"
        jsonExport = jsonExport & """installAir"": false,"
        jsonExport = jsonExport & """installLight"": false,"
        jsonExport = jsonExport & """installQuooker"": false,"
        jsonExport = jsonExport & """counterTopOption"": true,"
        jsonExport = jsonExport & """counterTopType"": ""stone"""
        jsonExport = jsonExport & "},"

        'position-Bereich///////////////////////////////////////////////////////
        jsonExport = jsonExport & """positions"": ["
        ' Every position ends with a comma, and the trailing one is cut after the loop. With no
        ' matching parts the text ends with "[", nothing is cut, and the array stays empty.
        For cab = 0 To maxCab
            For part = 0 To cabParameterList(cab).cabPartList.Count - 1
                ' Same 990 boundary as group "8" in the CSV. Only types below 990 that are not
                ' part of the room become positions.
                If cabParameterList(cab).cabPartList(part).partType < 990 And cabParameterList(cab).cabPartList(part).partOfRoom = False Then
                    jsonExport = jsonExport & "{"
                    jsonExport = jsonExport & """externalId"": """ & jsonEscape(cabParameterList(cab).cabPartList(part).partListArray(36)) & ""","
                    'HARDCODED
                    jsonExport = jsonExport & """amount"": 1,"
                    jsonExport = jsonExport & """assemblyTime"": 20,"
                    jsonExport = jsonExport & """caption"": """ & jsonEscape(cabParameterList(cab).cabPartList(part).partListArray(1)) & ""","
                    jsonExport = jsonExport & """description"": """ & jsonEscape(cabParameterList(cab).cabPartList(part).partListArray(5)) & ""","
                    'HARDCODED
                    jsonExport = jsonExport & """needWater"": false,"
                    jsonExport = jsonExport & """needElectric"": false,"
                    jsonExport = jsonExport & """externalData"": ["
                    jsonExport = jsonExport & "{"
                    'HARDCODED
                    jsonExport = jsonExport & """key"": ""key1"","
                    jsonExport = jsonExport & """value"": ""value1"""
                    jsonExport = jsonExport & "},"
                    jsonExport = jsonExport & "{"
                    jsonExport = jsonExport & """key"": ""key2"","
                    jsonExport = jsonExport & """value"": ""value2"""
                    jsonExport = jsonExport & "}"
                    jsonExport = jsonExport & "]"
                    jsonExport = jsonExport & "},"
                End If
            Next
        Next
        'letztes "," entfernen
        If jsonExport.EndsWith(",") Then jsonExport = Mid(jsonExport, 1, Len(jsonExport) - 1)
        jsonExport = jsonExport & "]"

        'Klammern schließen
        jsonExport = jsonExport & "}"
        ' Closing order: service object, services array, order, root. Options and positions sit
        ' inside the single service object.
        jsonExport = jsonExport & "]"
        jsonExport = jsonExport & "}"
        jsonExport = jsonExport & "}"

        ' The JSON is handed over only as text; nothing is written to a file here.
        Call protectAPP.createOrderHeyKitchen(jsonExport)

    End Sub

    Private Function jsonEscape(ByVal s As String) As String
        ' Newtonsoft writes the value as a quoted JSON string; the quotes are written by the caller.
        Dim quoted As String = Newtonsoft.Json.JsonConvert.ToString(If(s, ""))
        Return quoted.Substring(1, quoted.Length - 2)
    End Function

    End Module
