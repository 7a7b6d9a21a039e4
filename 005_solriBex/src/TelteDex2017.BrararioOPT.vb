Imports System.Runtime.InteropServices
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports Entity = devDept.Eyeshot.Entities.Entity
Imports System.IO
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Bar
Imports Color = System.Drawing.Color
Imports System.Text
Imports CADAPI
Imports DevComponents.DotNetBar.Rendering
Imports System.Math
Imports System.Runtime.Remoting.Channels
Imports DevComponents.DotNetBar.Controls
Imports System.Drawing.Drawing2D
Imports solriBex.Structures
Imports solriBex.BackendGeometry

Partial Public Class TelteDex2017
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Writes the cutting list, the material sizes and the project data to files, then starts
    ''' BrararioOPT; startBrararioOPT below runs the same steps for callers without a button.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        ' OrElse short-circuits, so handleGoOnly only runs when the check string is unchanged and
        ' goOnly or noOPT is set; for example, 40 parts with factor 2 pass 80 and the text "OPT :
        ' Parts : 40;BrararioPOINTS : 80".
        If globalVars.cabParameterList(0).cabPointsCheckChangeOPT <> "OPT" & createCheckStr() OrElse Not (globalVars.goOnly Or globalVars.noOPT) _
            OrElse changeVarsUI.handleGoOnly(globalVars.partCountExport * globalVars.factorOPTExport, "OPT : Parts : " &
            globalVars.partCountExport & ";BrararioPOINTS : " & globalVars.partCountExport * globalVars.factorOPTExport) Then
            ComboBox2.Text = ""
            ' Collapsing "\\" lets a configured path with or without a trailing backslash work:
            ' "Tools\" & "\QOPT.exe" becomes "Tools\QOPT.exe". When QOPT.exe exists, none of the
            ' files below are written and the check string is not updated.
            If File.Exists(Replace(INI.Lesen("Path", "QuickOpt", globalVars.iniTelteDex) & "\QOPT.exe", "\\", "\")) Then
                writeQuickOPT(INI.Lesen("Path", "QuickOpt", globalVars.iniTelteDex))
                Exit Sub
            End If
            Dim tr As String = ";"
            Dim fileStr As String = Application.StartupPath & "\Zuschnittliste.txt"
            Dim stream As FileStream
            Dim writer As StreamWriter
            ' Old files are removed first so no rows or material sections from an earlier export
            ' survive in the new output.
            If File.Exists(fileStr) Then
                Kill(fileStr)
            End If
            If File.Exists(matFile) Then
                Kill(matFile)
            End If

            stream = New FileStream(fileStr, FileMode.Create, IO.FileAccess.Write)
            ' Encoding.Default is the system ANSI code page, so the umlaut in the header and in
            ' part names is written in that code page, not as UTF-8.
            writer = New StreamWriter(stream, System.Text.Encoding.Default)
            Dim headline As String = "Nummer;Korpus;Name;Länge;Breite;Dicke;"
            writer.WriteLine(headline)

            ' Clearing the columns lets fillPartListInGrid build the column layout from scratch
            ' for this export.
            DataGridView1.Columns.Clear()
            If globalVars.isPointsVersion Then
                ' goOnly is forced off during the fill and set to True afterwards, so in the
                ' points version it is always True after an export, whatever it was before.
                globalVars.goOnly = False
                partListForPoints = True
                If INI.Lesen("BrararioOPT", "noDirectoryCNC", globalVars.iniTelteDex) <> "1" Then
                    fillPartListInGrid(brararioOPTStr1)
                Else
                    fillPartListInGrid(brararioOPTStr2)
                End If
                partListForPoints = False
                globalVars.goOnly = True
            Else
                If INI.Lesen("BrararioOPT", "noDirectoryCNC", globalVars.iniTelteDex) <> "1" Then
                    fillPartListInGrid(brararioOPTStr1)
                Else
                    fillPartListInGrid(brararioOPTStr2)
                End If
            End If
            Dim helpMat As String = ""
            ' Each row becomes one line with its cells joined by ";" in column order; the grid
            ' needs at least nine columns, because columns 6 to 8 are read for every row.
            For x = 0 To DataGridView1.Rows.Count - 1 Step 1
                Dim actPos As String = ""
                For y = 0 To DataGridView1.Columns.Count - 1 Step 1
                    If y = 0 Then
                        actPos = DataGridView1.Item(y, x).Value
                    Else
                        actPos = actPos & tr & DataGridView1.Item(y, x).Value
                    End If
                Next
                ' helpMat holds every code wrapped in semicolons, so the Contains test matches
                ' whole codes only: with "SP19" collected, "SP1" is not taken as already present.
                ' Column 6 is always collected, columns 7 and 8 only in the pro version.
                If Not helpMat.Contains(";" & DataGridView1.Item(6, x).Value & ";") _
                    And DataGridView1.Item(6, x).Value <> "" Then
                    helpMat = helpMat & ";" & DataGridView1.Item(6, x).Value & ";"
                End If
                If Not helpMat.Contains(";" & DataGridView1.Item(7, x).Value & ";") _
                    And DataGridView1.Item(7, x).Value <> "" And globalVars.isProVersion Then
                    helpMat = helpMat & ";" & DataGridView1.Item(7, x).Value & ";"
                End If
                If Not helpMat.Contains(";" & DataGridView1.Item(8, x).Value & ";") _
                    And DataGridView1.Item(8, x).Value <> "" And globalVars.isProVersion Then
                    helpMat = helpMat & ";" & DataGridView1.Item(8, x).Value & ";"
                End If
                ' A row whose cells are all empty would come out as just separators, such as
                ' ";;;;", and is skipped.
                If Replace(actPos, tr, "") <> "" Then writer.WriteLine(actPos)
            Next
            Dim materialstrs() As String
            ' A helpMat of ";SP19;;FU1;" splits into "", "SP19", "", "", "FU1", "", so the empty
            ' entries have to be skipped by the checks below.
            materialstrs = Split(helpMat, ";")
            For matID = 0 To materialstrs.Length - 1 Step 1
                Dim helpPanels As List(Of Panels)
                Dim helpVeneers As List(Of Veneers)
                ' Panels take priority: a code that matches both a panel and a veneer gets the
                ' panel's sizes. Only the first match in each list is used.
                helpPanels = globalVars.cabPanelList.Where(
                Function(item As Panels)
                    Return item.panelName = materialstrs(matID)
                End Function).ToList
                helpVeneers = globalVars.cabVeneerList.Where(
                Function(item As Veneers)
                    Return item.veneerName = materialstrs(matID)
                End Function).ToList
                If helpPanels.Count > 0 Then
                    If materialstrs(matID) <> "" Then
                        ' The comma is swapped for a dot so that decimals are written the same way
                        ' under any culture: 2800,5 becomes 2800.5. Drehbar is a Boolean text, so
                        ' the swap does not change it.
                        INI.Schreiben(materialstrs(matID), "L", Replace(helpPanels(0).panelRawLength.ToString, ",", "."), matFile)
                        INI.Schreiben(materialstrs(matID), "B", Replace(helpPanels(0).panelRawWidth.ToString, ",", "."), matFile)
                        INI.Schreiben(materialstrs(matID), "Drehbar", Replace(helpPanels(0).panelRotateable.ToString, ",", "."), matFile)
                    End If
                Else
                    If helpVeneers.Count > 0 Then
                        ' A veneer is written only if it has a positive raw length; otherwise the
                        ' code gets no section and no message.
                        If materialstrs(matID) <> "" And helpVeneers(0).veneerRawLength > 0 Then
                            INI.Schreiben(materialstrs(matID), "L", Replace(helpVeneers(0).veneerRawLength.ToString, ",", "."), matFile)
                            INI.Schreiben(materialstrs(matID), "B", Replace(helpVeneers(0).veneerRawWidth.ToString, ",", "."), matFile)
                            INI.Schreiben(materialstrs(matID), "Drehbar", Replace(helpVeneers(0).veneerRotateable.ToString, ",", "."), matFile)
                        End If

                    Else
                        ' A throwaway TopMost form is used as owner so the message appears in
                        ' front of other windows.
                        If materialstrs(matID) <> "" Then
                            Using msgOwner As New Form With {.TopMost = True}
                                MessageBox.Show(msgOwner, materialstrs(matID) & " : " & cabConstants.msgNichtGefunden)
                            End Using
                        End If
                    End If
                End If
            Next
            ' The cutting list stays open during the material loop and is closed, and so flushed,
            ' only after it.
            writer.Close()
            stream.Close()
            fileStr = Application.StartupPath & "\ZuschnittKdatas.txt"
            If File.Exists(fileStr) Then
                Kill(fileStr)
            End If

            stream = New FileStream(fileStr, FileMode.Create, IO.FileAccess.Write)
            writer = New StreamWriter(stream, System.Text.Encoding.Default)
            ' The window title is treated as a file path; only its last segment is used below.
            Dim relPath() As String = Split(MetroShell1.TitleText, "\")
            ' The first two lines are always written; the third only when the title contains at
            ' least two backslashes.
            writer.WriteLine("1_0_1350;" & globalVars.nameProjectCustomerStr)
            writer.WriteLine("1_0_1352;" & globalVars.nameProjectInfoStr)
            ' Mid keeps all but the last five characters: "Order.abcd" becomes "Order". A last
            ' segment shorter than five characters makes the length negative, and Mid raises an
            ' exception.
            If relPath.Length > 2 Then writer.WriteLine("1_0_1355;" & Mid(relPath.Last, 1, Len(relPath.Last) - 5))
            writer.Close()
            stream.Close()
            ' BrararioOPT is started only if it sits beside the application, but the export count and
            ' check string below are recorded either way.
            If File.Exists(Application.StartupPath & "\BrararioOPT.exe") Then Process.Start(Application.StartupPath & "\BrararioOPT.exe")
            globalVars.cabParameterList(0).cabPointsOPT = protectAPP.getNoOfExports()
            ' Storing the current check string means the next call with unchanged data, and goOnly
            ' or noOPT set, goes through handleGoOnly before exporting again.
            globalVars.cabParameterList(0).cabPointsCheckChangeOPT = "OPT" & createCheckStr()
        End If
    End Sub

    ''' <summary>
    ''' Public entry point that runs the same export as the button handler: the same gate, the
    ''' QuickOpt hand-over, the three files and the BrararioOPT start.
    ''' </summary>
    Public Sub startBrararioOPT()
        ' With the stored check string matching and goOnly or noOPT set, the export runs only if
        ' handleGoOnly returns True for partCountExport times factorOPTExport points.
        If globalVars.cabParameterList(0).cabPointsCheckChangeOPT <> "OPT" & createCheckStr() OrElse Not (globalVars.goOnly Or globalVars.noOPT) _
            OrElse changeVarsUI.handleGoOnly(globalVars.partCountExport * globalVars.factorOPTExport, "OPT : Parts : " &
            globalVars.partCountExport & ";BrararioPOINTS : " & globalVars.partCountExport * globalVars.factorOPTExport) Then
            ComboBox2.Text = ""
            ' If QuickOpt is configured and QOPT.exe exists, writeQuickOPT takes over and nothing
            ' below runs, including the check string update.
            If File.Exists(Replace(INI.Lesen("Path", "QuickOpt", globalVars.iniTelteDex) & "\QOPT.exe", "\\", "\")) Then
                writeQuickOPT(INI.Lesen("Path", "QuickOpt", globalVars.iniTelteDex))
                Exit Sub
            End If
            Dim tr As String = ";"
            Dim fileStr As String = Application.StartupPath & "\Zuschnittliste.txt"
            Dim stream As FileStream
            Dim writer As StreamWriter
            If File.Exists(fileStr) Then
                Kill(fileStr)
            End If
            ' matFile is deleted so that INI.Schreiben fills a fresh material file with only the
            ' codes found in this export.
            If File.Exists(matFile) Then
                Kill(matFile)
            End If

            stream = New FileStream(fileStr, FileMode.Create, IO.FileAccess.Write)
            writer = New StreamWriter(stream, System.Text.Encoding.Default)
            Dim headline As String = "Nummer;Korpus;Name;Länge;Breite;Dicke;"
            writer.WriteLine(headline)

            DataGridView1.Columns.Clear()
            If globalVars.isPointsVersion Then
                ' As in the button handler, goOnly ends up True after a points-version fill,
                ' regardless of its earlier value.
                globalVars.goOnly = False
                partListForPoints = True
                If INI.Lesen("BrararioOPT", "noDirectoryCNC", globalVars.iniTelteDex) <> "1" Then
                    fillPartListInGrid(brararioOPTStr1)
                Else
                    fillPartListInGrid(brararioOPTStr2)
                End If
                partListForPoints = False
                globalVars.goOnly = True
            Else
                If INI.Lesen("BrararioOPT", "noDirectoryCNC", globalVars.iniTelteDex) <> "1" Then
                    fillPartListInGrid(brararioOPTStr1)
                Else
                    fillPartListInGrid(brararioOPTStr2)
                End If
            End If
            Dim helpMat As String = ""
            ' Lines are written in grid row order, and the material codes are collected in order
            ' of first appearance.
            For x = 0 To DataGridView1.Rows.Count - 1 Step 1
                Dim actPos As String = ""
                For y = 0 To DataGridView1.Columns.Count - 1 Step 1
                    If y = 0 Then
                        actPos = DataGridView1.Item(y, x).Value
                    Else
                        actPos = actPos & tr & DataGridView1.Item(y, x).Value
                    End If
                Next
                If Not helpMat.Contains(";" & DataGridView1.Item(6, x).Value & ";") _
                    And DataGridView1.Item(6, x).Value <> "" Then
                    helpMat = helpMat & ";" & DataGridView1.Item(6, x).Value & ";"
                End If
                If Not helpMat.Contains(";" & DataGridView1.Item(7, x).Value & ";") _
                    And DataGridView1.Item(7, x).Value <> "" And globalVars.isProVersion Then
                    helpMat = helpMat & ";" & DataGridView1.Item(7, x).Value & ";"
                End If
                If Not helpMat.Contains(";" & DataGridView1.Item(8, x).Value & ";") _
                    And DataGridView1.Item(8, x).Value <> "" And globalVars.isProVersion Then
                    helpMat = helpMat & ";" & DataGridView1.Item(8, x).Value & ";"
                End If
                ' Rows made only of separators are left out of the cutting list.
                If Replace(actPos, tr, "") <> "" Then writer.WriteLine(actPos)
            Next
            Dim materialstrs() As String
            materialstrs = Split(helpMat, ";")
            For matID = 0 To materialstrs.Length - 1 Step 1
                Dim helpPanels As List(Of Panels)
                Dim helpVeneers As List(Of Veneers)
                helpPanels = globalVars.cabPanelList.Where(
                Function(item As Panels)
                    ' The match needs the exact code; an empty code from the split can still match
                    ' items but is filtered out by the checks below.
                    Return item.panelName = materialstrs(matID)
                End Function).ToList
                helpVeneers = globalVars.cabVeneerList.Where(
                Function(item As Veneers)
                    Return item.veneerName = materialstrs(matID)
                End Function).ToList
                If helpPanels.Count > 0 Then
                    If materialstrs(matID) <> "" Then
                        INI.Schreiben(materialstrs(matID), "L", Replace(helpPanels(0).panelRawLength.ToString, ",", "."), matFile)
                        INI.Schreiben(materialstrs(matID), "B", Replace(helpPanels(0).panelRawWidth.ToString, ",", "."), matFile)
                        INI.Schreiben(materialstrs(matID), "Drehbar", Replace(helpPanels(0).panelRotateable.ToString, ",", "."), matFile)
                    End If
                Else
                    If helpVeneers.Count > 0 Then
                        ' Veneers without a positive raw length are skipped without a message.
                        If materialstrs(matID) <> "" And helpVeneers(0).veneerRawLength > 0 Then
                            INI.Schreiben(materialstrs(matID), "L", Replace(helpVeneers(0).veneerRawLength.ToString, ",", "."), matFile)
                            INI.Schreiben(materialstrs(matID), "B", Replace(helpVeneers(0).veneerRawWidth.ToString, ",", "."), matFile)
                            INI.Schreiben(materialstrs(matID), "Drehbar", Replace(helpVeneers(0).veneerRotateable.ToString, ",", "."), matFile)
                        End If

                    Else
                        ' Only codes found in neither the panel nor the veneer list are reported
                        ' to the user.
                        If materialstrs(matID) <> "" Then
                            Using msgOwner As New Form With {.TopMost = True}
                                MessageBox.Show(msgOwner, materialstrs(matID) & " : " & cabConstants.msgNichtGefunden)
                            End Using
                        End If
                    End If
                End If
            Next
            ' Closing the writer flushes the cutting list before BrararioOPT can read it.
            writer.Close()
            stream.Close()
            fileStr = Application.StartupPath & "\ZuschnittKdatas.txt"
            If File.Exists(fileStr) Then
                Kill(fileStr)
            End If

            stream = New FileStream(fileStr, FileMode.Create, IO.FileAccess.Write)
            writer = New StreamWriter(stream, System.Text.Encoding.Default)
            Dim relPath() As String = Split(MetroShell1.TitleText, "\")
            writer.WriteLine("1_0_1350;" & globalVars.nameProjectCustomerStr)
            writer.WriteLine("1_0_1352;" & globalVars.nameProjectInfoStr)
            ' The project name is the last title segment with its final five characters removed;
            ' it is written only when there are more than two segments.
            If relPath.Length > 2 Then writer.WriteLine("1_0_1355;" & Mid(relPath.Last, 1, Len(relPath.Last) - 5))
            writer.Close()
            stream.Close()
            ' The optimizer is started without waiting, so the state updates below happen at once.
            If File.Exists(Application.StartupPath & "\BrararioOPT.exe") Then Process.Start(Application.StartupPath & "\BrararioOPT.exe")
            globalVars.cabParameterList(0).cabPointsOPT = protectAPP.getNoOfExports()
            globalVars.cabParameterList(0).cabPointsCheckChangeOPT = "OPT" & createCheckStr()
        End If
    End Sub
End Class
