Imports System.Text
Imports System.Drawing.Drawing2D
Imports devDept.Geometry
Imports devDept.Graphics
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports System.Runtime.InteropServices.Marshal
Imports System.IO
Imports RestComp
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry.Serialization

Partial Public Class TelteDex2017
    Inherits MetroForm

    ''' <summary>
    ''' Exports the project's parts to the optimizer folder given by QOPTPath. It rebuilds the grid
    ''' from qoptStr and writes one /T line per part to qteile.par. It then appends /P lines for
    ''' board materials missing from qplatten.par, writes veneer sizes to matFile, launches QOPT.exe
    ''' if present and finally records the export count and check string.
    ''' </summary>
    Private Sub writeQuickOPT(ByVal QOPTPath As String)
        Dim delim As String = " "
        ' The old parts file is deleted so that each export starts from an empty file.
        Dim parFile As String = QOPTPath + "\qteile.par"
        If File.Exists(parFile) Then
            Kill(parFile)
        End If

        Dim parStream As New FileStream(parFile, FileMode.Create, FileAccess.Write)
        Dim parWriter As New StreamWriter(parStream, System.Text.Encoding.Default)

        ' The header line uses the customer and info text only when a customer name is set;
        ' otherwise it uses the fixed name.
        Dim nameProjectNameStr As String = "/N TelteDex_20XX"
        If nameProjectCustomerStr <> "" Then
            nameProjectNameStr = "/N " + nameProjectCustomerStr + " " + nameProjectInfoStr
        End If

        parWriter.WriteLine(nameProjectNameStr)

        'QuickOPT Layout Option
        If INI.Lesen("BrararioOPT", "QuickOptID", iniTelteDex) = "1" Then
            qoptStr = Replace(qoptStr, ";53;", ";36;")    'Leistenmindesbreite   V2017 37->36
        End If
        If INI.Lesen("BrararioOPT", "QuickOptFertigMass", iniTelteDex) = "1" Then
            qoptStr = Replace(qoptStr, "46;", "2;")    'Fertigmass   V2017 3->2
            qoptStr = Replace(qoptStr, ";47;", ";3;")    'Anlage    V2017 4->3
        End If
        ' This runs last, so when set it replaces the whole string and discards the two
        ' substitutions above.
        If INI.Lesen("BrararioOPT", "QuickOptV14", iniTelteDex) = "1" Then
            qoptStr = "46;47;104;0;-1:0;-1:0;-1:0;1;5;53;15;9;6;12;-1:;70;71;72;2;3/0/0/0/0"
        End If

        ' Clearing the columns lets fillPartListInGrid lay the grid out again from the current
        ' qoptStr.
        DataGridView1.Columns.Clear()

        ' For the points version, partListForPoints is True only while the grid is filled, and
        ' goOnly is False during that time and True afterward.
        If isPointsVersion = True Then
            goOnly = False
            partListForPoints = True
            If INI.Lesen("BrararioOPT", "noDirectoryCNC", iniTelteDex) <> "1" Then
                fillPartListInGrid(qoptStr)
            Else
                fillPartListInGrid(qoptStr)
            End If
            partListForPoints = False
            goOnly = True
        Else
            If INI.Lesen("BrararioOPT", "noDirectoryCNC", iniTelteDex) <> "1" Then
                fillPartListInGrid(qoptStr)
            Else
                fillPartListInGrid(qoptStr)
            End If
        End If

        Dim qparstr As String = ""      'Kantendefinition
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            Dim partLine As String = "/T"
            ' Columns 0 to 6 are written bare and later columns in double quotes, all separated by
            ' single spaces, for example /T 600 400 19 2 "Eiche" …
            For j As Integer = 0 To DataGridView1.Columns.Count - 1
                If j < 7 Then
                    partLine = partLine & delim & DataGridView1.Item(j, i).Value
                Else
                    partLine = partLine & delim & """" & DataGridView1.Item(j, i).Value & """"
                End If
            Next

            If nameProjectCustomerStr <> "" Then
                partLine += delim + """" + nameProjectCustomerStr + """" + delim + """" + nameProjectInfoStr + """"
            End If
            ' Column 8 holds the material name. In the Pro version each distinct name is collected
            ' once as ";name;", so after A and B the list reads ";A;;B;".
            If Not qparstr.Contains(";" & DataGridView1.Item(8, i).Value & ";") And DataGridView1.Item(8, i).Value <> "" And isProVersion Then
                qparstr = qparstr & ";" & DataGridView1.Item(8, i).Value & ";"
            End If
            If Replace(partLine, delim, "") <> "" And DataGridView1.Item(8, i).Value <> "" Then
                ' Rows containing "Profil_" and rows with no material are left out of the parts
                ' file.
                If Not partLine.Contains("Profil_") Then
                    parWriter.WriteLine(partLine)
                End If
            End If
        Next

        parWriter.Close()
        parStream.Close()

        'Kantendefinition holen für Teile
        Dim qpartstr As String = ";"
        parFile = QOPTPath + "\qplatten.par"
        Dim parReader As StreamReader = New StreamReader(parFile, System.Text.Encoding.Default)
        Dim charray() As String = Split(parReader.ReadLine, """")  'Line Read
        If charray.Length > 1 Then
            qpartstr += charray(1) + ";"
        End If
        While Not parReader.EndOfStream
            charray = Split(parReader.ReadLine, """")  'Line Read
            If charray.Length > 1 Then
                qpartstr += charray(1) + ";"
            End If
        End While
        ' The closing extra ";" makes the text contain ";;", so the empty entries produced by
        ' splitting qparstr match the first branch below and are skipped.
        qpartstr += ";"

        parReader.Close()
        parReader.Dispose()

        ' The reader is closed before this point so that the same file can be reopened for
        ' appending.
        parStream = New FileStream(parFile, FileMode.Append, FileAccess.Write)
        parWriter = New StreamWriter(parStream, System.Text.Encoding.Default)

        Dim materialNames() As String = Split(qparstr, ";")
        For Each singlePart As String In materialNames
            'Zuerst Platten
            Dim singlePanelList = (From x In cabPanelList Where x.panelName = singlePart).ToList
            Dim singleVeneerList = (From x In cabVeneerList Where x.veneerName = singlePart).ToList
            ' A name found in the file, or an empty name, gets no new line; otherwise panels are
            ' checked before veneers.
            If qpartstr.Contains(";" + singlePart + ";") Then
                qpartstr = qpartstr
            ElseIf singlePanelList.Count > 0 Then
                If singlePart <> "" Then
                    Dim QOPTplattenstr As String = " " + "99999" + " 0 1 0 1 0 0 0 0" + " " + """" + singlePanelList(0).panelName + """" + delim + """P20XX"""
                    ' A board that cannot be rotated gets a 1 instead of 0 in the fourth flag.
                    If singlePanelList(0).panelRotateable.ToString = "0" Then
                        QOPTplattenstr = " " + "99999" + " 0 1 1 1 0 0 0 0" + " " + """" + singlePanelList(0).panelName + """" + delim + """P20XX"""
                    End If
                    ' Comma decimals are turned into points, so a length of 2800,5 is written as
                    ' 2800.5.
                    parWriter.WriteLine("/P" + " " + Replace(singlePanelList(0).panelRawLength.ToString, ",", ".") + delim + Replace(singlePanelList(0).panelRawWidth.ToString, ",", ".") + delim + Replace(singlePanelList(0).panelThickness.ToString, ",", ".") + QOPTplattenstr)
                End If
            ElseIf singleVeneerList.Count > 0 Then
                ' Veneers with no raw length are not written to the material file.
                If singlePart <> "" And singleVeneerList(0).veneerRawLength > 0 Then
                    INI.Schreiben(singlePart, "L", Replace(singleVeneerList(0).veneerRawLength.ToString, ",", "."), matFile)
                    INI.Schreiben(singlePart, "B", Replace(singleVeneerList(0).veneerRawWidth.ToString, ",", "."), matFile)
                    INI.Schreiben(singlePart, "Drehbar", Replace(singleVeneerList(0).veneerRotateable.ToString, ",", "."), matFile)
                End If
            Else
                If singlePart <> "" Then
                    ' A topmost owner form keeps the message in front of the other windows.
                    Using ownerForm As New Form With {.TopMost = True}
                        MessageBox.Show(ownerForm, singlePart + " : " + cabConstants.msgNichtGefunden)
                    End Using
                End If
            End If
        Next

        parWriter.Close()
        parStream.Close()

        If IO.File.Exists(QOPTPath + "\QOPT.exe") Then
            Try
                System.Diagnostics.Process.Start(QOPTPath + "\QOPT.exe")
            Catch fs As Exception

            End Try
        End If

        ' The first parameter entry stores the export count and an "OPT"-prefixed check string, so
        ' cabParameterList must hold at least one entry.
        cabParameterList(0).cabPointsOPT = protectAPP.getNoOfExports()
        cabParameterList(0).cabPointsCheckChangeOPT = "OPT" + createCheckStr()
    End Sub



    Private Sub ButtonItem179_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem179.Click
    End Sub

    Private Sub ButtonItem227_Click(sender As Object, e As EventArgs) Handles ButtonItem227.Click
    End Sub

End Class
