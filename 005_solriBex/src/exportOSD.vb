' Writes an export text file of tagged sections: a version and project header, then for each
' cabinet a position block followed by one block per part. Each part field is taken from a fixed
' index of that part's array. The module-level stream and writer are shared by all write methods,
' so openOSDFile must run before any write and closeOSDFile after the last one. exportAllCabParts
' runs this sequence, resets the running part counter and loads two INI values that
' writeTeilCabParts reads. writeBeschlagDataGrid instead writes one quoted, comma-separated line
' per grid row.
Imports System.IO
Imports System.Text

Module exportOSD

    Dim fso As System.IO.FileStream
    Dim wo As System.IO.StreamWriter
    ''' <summary>
    ''' Running part number across all cabinets, so numbering continues between cabinets: three
    ''' parts in cabinet 1 make the first part of cabinet 2 number 4.
    ''' </summary>
    Dim partC As Integer = 0
    ''' <summary>
    ''' Set only in exportAllCabParts, and writeTeilCabParts calls ToString on both, so they must be
    ''' loaded before any part block is written.
    ''' </summary>
    Dim INIAddLength As String
    Dim INIAddWidth As String

    ''' <summary>
    ''' Closes the current quoted field, adds the comma and opens the next quoted field.
    ''' </summary>
    Dim TZ As String = """,""" 'AKA - ","

    Public Sub openOSDFile(saveFile As String)
        ' Any existing file is removed first, so each export starts from an empty file.
        If File.Exists(saveFile) Then Kill(saveFile)
        fso = New System.IO.FileStream(saveFile, IO.FileMode.Create, IO.FileAccess.Write)
        wo = New System.IO.StreamWriter(fso, Encoding.Default)
    End Sub

    Public Sub closeOSDFile()
        wo.Close()
        fso.Close()
    End Sub

    ''' <summary>
    ''' Writes the position block for one cabinet; the file shows the 1-based number cabID + 1.
    ''' </summary>
    Public Sub writePosition(cabID As Integer)
        ' An index outside the list writes nothing and returns without an error.
        If cabID > cabParameterList.Count - 1 Or cabID < 0 Then Exit Sub
        ' Because + binds tighter than &, the number is added first: cabID 2 named "Unterschrank"
        ' gives "Unterschrank_3", and an empty name gives "Korpus3".
        Dim cabName As String = cabParameterList.Item(cabID).cabName & "_" & cabID + 1 : If cabParameterList.Item(cabID).cabName = "" Then cabName = "Korpus" & cabID + 1
        wo.WriteLine("")
        wo.WriteLine("//Positionsdaten//")
        wo.WriteLine("#position")
        wo.WriteLine(cabID + 1)
        wo.WriteLine("#anzahl")
        wo.WriteLine(cabParameterList.Item(cabID).cabAmount)
        wo.WriteLine("#positionsbeschreibung1")
        wo.WriteLine(cabName)
    End Sub

    Public Sub writeTeilCabParts(cabID As Integer, partID As Integer)

        Dim KurzTeile As String = INI.Lesen("OSD", "KurzzeichenTeil", iniTelteDex)
        Dim teileBez As String
        teileBez = cabParameterList.Item(cabID).cabPartList(partID).partListArray(1)
        ' A non-empty INI entry keyed by the part description replaces the description; otherwise
        ' the description is written as it is.
        If INI.Lesen("OSDMatID", teileBez, iniTelteDex) <> "" Then
            teileBez = INI.Lesen("OSDMatID", teileBez, iniTelteDex)
        End If

        ' Incremented before writing, so the first part after a reset is numbered 1.
        partC += 1

        wo.WriteLine("")
        wo.WriteLine("//Teiledaten//")
        wo.WriteLine("#lfdnr")
        wo.WriteLine(partC)
        wo.WriteLine("#teilebez")
        wo.WriteLine(teileBez)
        wo.WriteLine("#materialnr")
        ' Array indexes do not follow the tag order: 0 is the count, 2 to 4 are the sizes, 5 is
        ' the material, and 6, 12, 15 and 9 are the left, right, top and bottom edges.
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(5))
        wo.WriteLine("#stueckgesamt")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(0))
        wo.WriteLine("#hoehefertig")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(2))
        wo.WriteLine("#breitefertig")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(3))
        wo.WriteLine("#tiefefertig")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(4))
        wo.WriteLine("#bhinweis1")
        wo.WriteLine("")
        wo.WriteLine("#bhinweis2")
        wo.WriteLine("")
        wo.WriteLine("#rmz_hoehe")
        wo.WriteLine(INIAddLength.ToString)
        wo.WriteLine("#rmz_breite")
        wo.WriteLine(INIAddWidth.ToString)
        wo.WriteLine("#tfurniermat1")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(18))
        wo.WriteLine("#tfurniermat2")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(19))
        wo.WriteLine("#tlackmat1")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(20))
        wo.WriteLine("#tlackmat2")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(21))
        wo.WriteLine("#tkantematlinks")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(6))
        wo.WriteLine("#tkantematrechts")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(12))
        wo.WriteLine("#tkantematoben")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(15))
        wo.WriteLine("#tkantematunten")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(9))
        wo.WriteLine("//Teiledaten//")
        wo.WriteLine("#ro_ncprogramm")
        wo.WriteLine("")
        wo.WriteLine("#bo_ncprogramm")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(32))
        wo.WriteLine("#bu_ncprogramm")
        wo.WriteLine(cabParameterList.Item(cabID).cabPartList(partID).partListArray(33))
    End Sub

    Public Sub writeBeschlagDataGrid(rowC As Integer)
        Dim Line As String = """"
        Dim beschlaege() As String = Split(TelteDex2017.DataGridView1.Item(3, rowC).Value, "_")
        Dim KurzTeile As String = INI.Lesen("OSD", "KurzzeichenTeil", iniTelteDex)
        ' Falls back to "T" when the INI key is empty or missing.
        If KurzTeile = "" Then KurzTeile = "T"
        Dim teileBez As String = TelteDex2017.DataGridView1.Item(6, rowC).Value
        ' Replaced only when the INI value is non-empty and Val reads it as 0. For example,
        ' "Eiche" replaces the description, but "12AB" gives 12 and keeps the original.
        If INI.Lesen("OSDMatID", teileBez, iniTelteDex) <> "" And Val(INI.Lesen("OSDMatID", teileBez, iniTelteDex)) = 0 Then
            teileBez = INI.Lesen("OSDMatID", teileBez, iniTelteDex)
        End If

        Line += KurzTeile
        Line += TZ & ""
        Line = Line & TZ & TelteDex2017.DataGridView1.Item(1, rowC).Value
        Line += TZ & "BESCH"
        Line += TZ & teileBez 'Material"
        Line = Line & TZ & TelteDex2017.DataGridView1.Item(3, rowC).Value 'Beschlag
        Line += TZ & ""
        Line += TZ & ""
        Line += TZ & teileBez 'Material"
        ' Two separators in a row produce one empty quoted field.
        Line += TZ : Line += TZ
        Line += TZ & ""
        Line += TZ & ""

        Line += TZ & "CNC1=" & ""
        Line += TZ & "CNC2=" & ""
        Line += TZ & "WL=" & ""
        Line += TZ & "WR=" & ""
        Line += """"

        wo.WriteLine(Line)
    End Sub

    Public Sub exportAllCabParts(saveFileName As String)
        openOSDFile(saveFileName)
        partC = 0
        ' Finally closes the file even when a write throws, and the exception still reaches the
        ' caller.
        Try
        INIAddLength = INI.Lesen("CNC", "AddLength", iniTelteDex)
        INIAddWidth = INI.Lesen("CNC", "AddWidth", iniTelteDex)

        wo.WriteLine("//Version//")
        wo.WriteLine("#version")
        wo.WriteLine("XXL")

        wo.WriteLine("")

        wo.WriteLine("//Projektdaten//")
        wo.WriteLine("#projektnr")
        wo.WriteLine("1000")

        ' maxCab is inclusive, so cabinets 0 through maxCab are visited.
        For cabID As Integer = 0 To maxCab

            writePosition(cabID)

            For partID As Integer = 0 To cabParameterList.Item(cabID).cabPartList.Count - 1
                writeTeilCabParts(cabID, partID)
            Next

        Next
        Finally
            closeOSDFile()
        End Try
    End Sub

    Public Sub exportAllDataGrid(saveFileName As String)
        ' The rows are written through exportValmetra's own open, write and close methods instead
        ' of this module's writer.
        exportValmetra.openValmetraFile(saveFileName)
        Try
        For i As Integer = 0 To TelteDex2017.DataGridView1.Rows.Count - 1 Step 1
            exportValmetra.writeTeilDataGrid(i)
        Next
        Finally
            exportValmetra.closeValmetraFile()
        End Try
    End Sub

End Module
