''' <summary>
''' Writes cabinet and part data to text export files through one shared FileStream and StreamWriter
''' held in module fields. openARDISFile must run before any write routine and closeARDISFile after
''' them. exportAllCabParts does this itself: it opens the file, writes one [ISTK-n] block per part
''' of each cabinet from index 0 to maxCab, and closes it. writePosition and writeBeschlagDataGrid
''' add a position block or a quoted, comma-separated fitting line to whatever file is currently
''' open. exportAllDataGrid instead passes every grid row to exportValmetra's own file routines.
''' </summary>
Module exportARDIS

    Dim fso As IO.FileStream
    Dim wo As IO.StreamWriter
    Dim INIAddLength As String
    Dim INIAddWidth As String

    ''' <summary>
    ''' Running part number for the [ISTK-n] headers; exportAllCabParts resets it to 0, so the first
    ''' part in each file gets 1.
    ''' </summary>
    Dim partC As Integer = 0

    ''' <summary>
    ''' Quote-comma-quote separator; with one quote added at the start and one at the end, values T,
    ''' empty and 5 become "T","","5".
    ''' </summary>
    Dim TZ As String = Chr(34) & "," & Chr(34)
    Public Sub openARDISFile(ByVal saveFile As String)
        ' An existing file is deleted and then recreated; the writer uses the system's default
        ' ANSI code page.
        If IO.File.Exists(saveFile) Then
            Kill(saveFile)
        End If
        fso = New System.IO.FileStream(saveFile, IO.FileMode.Create, IO.FileAccess.Write)
        wo = New IO.StreamWriter(fso, System.Text.Encoding.Default)
    End Sub
    Public Sub closeARDISFile()
        ' The writer is closed before the stream so its buffered text is flushed to the file.
        wo.Close()
        fso.Close()
    End Sub
    Public Sub writePosition(ByVal cabID As Integer)

        ' Out-of-range IDs return without writing anything instead of throwing.
        If cabID > cabParameterList.Count - 1 Or cabID < 0 Then Exit Sub

        ' + binds tighter than &, so the 1-based number is appended: cabID 2 named Unter gives
        ' Unter_3, and an unnamed cabinet gives Korpus3.
        Dim posName As String = cabParameterList.Item(cabID).cabName & "_" & cabID + 1

        If cabParameterList.Item(cabID).cabName = "" Then
            posName = "Korpus" & cabID + 1
        End If

        wo.WriteLine("")
        wo.WriteLine("//Positionsdaten//")
        wo.WriteLine("#position")
        wo.WriteLine(cabID + 1)
        wo.WriteLine("#anzahl")
        wo.WriteLine(cabParameterList.Item(cabID).cabAmount)
        wo.WriteLine("#positionsbeschreibung1")
        wo.WriteLine(posName)

    End Sub
    Public Sub writeTeilCabParts(ByVal cabID As Integer, ByVal partID As Integer)

        ' Incremented before writing, so the numbers run 1, 2, 3 across all cabinets in the file.
        partC += 1

        wo.WriteLine("")
        wo.WriteLine("[ISTK-" & partC & "]")
        wo.WriteLine("MAT=" & cabParameterList.Item(cabID).cabPartList.Item(partID).partListArray(5))
        wo.WriteLine("L=" & cabParameterList.Item(cabID).cabPartList.Item(partID).partListArray(46))
        wo.WriteLine("B=" & cabParameterList.Item(cabID).cabPartList.Item(partID).partListArray(47))
        wo.WriteLine("REF=" & cabParameterList.Item(cabID).cabPartList.Item(partID).partListArray(1))
        wo.WriteLine("BEM=" & cabParameterList.Item(cabID).cabPartList.Item(partID).partListArray(2) & " x " & cabParameterList.Item(cabID).cabPartList.Item(partID).partListArray(3))
        wo.WriteLine("BEW=" & cabParameterList.Item(cabID).cabPartList.Item(partID).partListArray(32))
        wo.WriteLine("PartID=" & cabParameterList.Item(cabID).cabPartList.Item(partID).partListArray(36))
        ' The same header line is written again to close the block.
        wo.WriteLine("[ISTK-" & partC & "]")

    End Sub
    Public Sub writeBeschlagDataGrid(ByVal rowC As Integer)

        Dim writeLine As String = Chr(34)

        Dim STR() As String = Split(TelteDex2017.DataGridView1.Item(3, rowC).Value, "_")

        Dim ARDISART As String = INI.Lesen("ARDIS", "KurzzeichenTeil", iniTelteDex)
        ' Falls back to part code T when the INI key is empty.
        If ARDISART = "" Then ARDISART = "T"

        Dim ARDISMatID As String = TelteDex2017.DataGridView1.Item(6, rowC).Value
        ' The INI mapping replaces the grid material only when it is non-empty and Val of it gives
        ' 0. For example, a mapping of "Stahl" is used, while a mapping of "12" keeps the grid
        ' value.
        If Not INI.Lesen("ARDISMatID", ARDISMatID, iniTelteDex) = "" And Val(INI.Lesen("ARDISMatID", ARDISMatID, iniTelteDex)) = 0 Then
            ARDISMatID = INI.Lesen("ARDISMatID", ARDISMatID, iniTelteDex)
        End If

        writeLine = writeLine & ARDISART

        writeLine = writeLine & TZ & ""
        writeLine = writeLine & TZ & TelteDex2017.DataGridView1.Item(1, rowC).Value
        writeLine = writeLine & TZ & "BESCH"
        ' The material ID fills the fifth and the ninth of the line's 17 fields.
        writeLine = writeLine & TZ & ARDISMatID
        writeLine = writeLine & TZ & TelteDex2017.DataGridView1.Item(3, rowC).Value
        writeLine = writeLine & TZ & ""
        writeLine = writeLine & TZ & ""
        writeLine = writeLine & TZ & ARDISMatID
        writeLine = writeLine & TZ & ""
        writeLine = writeLine & TZ & ""
        writeLine = writeLine & TZ & ""
        writeLine = writeLine & TZ & ""
        writeLine = writeLine & TZ & "CNC1=" & ""
        writeLine = writeLine & TZ & "CNC2=" & ""
        writeLine = writeLine & TZ & "WL=" & ""
        writeLine = writeLine & TZ & "WR=" & ""
        writeLine = writeLine & Chr(34)

        wo.WriteLine(writeLine)

    End Sub
    Public Sub exportAllCabParts(ByVal saveFileName As String)

        ' Reset before opening so that part numbering restarts with each export.
        partC = 0
        openARDISFile(saveFileName)

        INIAddLength = INI.Lesen("CNC", "AddLength", iniTelteDex)
        INIAddWidth = INI.Lesen("CNC", "AddWidth", iniTelteDex)

        ' maxCab is used as an inclusive upper index.
        For i As Integer = 0 To maxCab
            For j As Integer = 0 To cabParameterList.Item(i).cabPartList.Count - 1
                Call writeTeilCabParts(i, j)
            Next
        Next

        closeARDISFile()

    End Sub

    Public Sub exportAllDataGrid(ByVal saveFileName As String)

        ' Writes go through exportValmetra's file, not through this module's writer.
        exportValmetra.openValmetraFile(saveFileName)

        For i As Integer = 0 To TelteDex2017.DataGridView1.Rows.Count - 1
            Call exportValmetra.writeTeilDataGrid(i)
        Next

        exportValmetra.closeValmetraFile()

    End Sub

End Module
