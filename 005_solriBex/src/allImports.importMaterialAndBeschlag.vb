' Reads semicolon-separated text files line by line and turns their records into entries of the
' shared lists for panels, veneers, surfaces, edges and CNC drawers with their holes. Each
' importer changes those lists in place, then saves and reloads them, and the material importer
' also refills Materialset afterwards. Numbers are read with Val after commas are swapped for
' points, so "18,5" and "18.5" give the same value. The drawer importer treats an [OBJ] line as
' the start of an object and every following [BEA] line as belonging to it, until the next [OBJ]
' line.
Imports System.IO

Partial Module allImports
    ''' <summary>
    ''' The first field of each line picks the record kind: P and M go to cabPanelList with
    ''' panelUnit 3 or 4, F to cabVeneerList, O to cabSurfaceList and K to cabEdgeList, and any
    ''' other line is ignored. Fields used are 1 name, 2 description, 3 thickness, 6 price and 10
    ''' density, so P, M and F lines need at least eleven fields and O and K lines at least seven.
    ''' </summary>
    Public Sub importMaterial3db(nameMat3DB As String)
        Dim mcCounter As Integer = 0
        ' The file is read with the platform's default text encoding rather than one detected from
        ' the file.
        Dim srDB As StreamReader = New StreamReader(path:=nameMat3DB, encoding:=Text.Encoding.Default)
        While Not (srDB.EndOfStream)
            Dim temp As String = Trim(srDB.ReadLine)
            Dim s() As String = Split(temp, ";")
            If s(0) = "P" Then
                mcCounter += 1
                ' Any existing panel with the same name is removed before the new one is added, so
                ' a re-import replaces entries instead of duplicating them, and the last line for
                ' a name in the file wins.
                cabPanelList.RemoveAll(Function(o) o.panelName = s(1))
                cabPanelList.Add(New Panels)
                cabPanelList.Last.panelUnit = 3
                cabPanelList.Last.panelName = s(1)
                cabPanelList.Last.panelDescription = s(2)
                ' Val ignores the current locale and stops at the first character it cannot read,
                ' so without the Replace "18,5" would give 18; after it, the value is 18.5.
                cabPanelList.Last.panelThickness = Val(Replace(s(3), ",", "."))
                cabPanelList.Last.panelPriceSQM = Val(Replace(s(6), ",", "."))
                cabPanelList.Last.panelDensity = Val(Replace(s(10), ",", "."))
                ' The texture path is looked up in Texturen.ini under the section "material",
                ' keyed by the panel name.
                cabPanelList.Last.panelTexture = INI.Lesen("material", s(1).ToString, materialPathName & "\Texturen.ini")
                If IO.File.Exists(cabPanelList.Last.panelTexture) = False Then

                End If
                ' Fields 11 to 13 are optional, and on a shorter line raw length, raw width and
                ' the rotate flag keep the values a new Panels starts with.
                If s.Length > 11 Then cabPanelList.Last.panelRawLength = Val(Replace(s(11), ",", "."))
                If s.Length > 12 Then cabPanelList.Last.panelRawWidth = Val(Replace(s(12), ",", "."))
                If s.Length > 13 Then cabPanelList.Last.panelRotateable = CInt(Val(Replace(s(13), ",", ".")))
            ElseIf s(0) = "M" Then
                mcCounter += 1
                cabPanelList.RemoveAll(Function(o) o.panelName = s(1))
                cabPanelList.Add(New Panels)
                cabPanelList.Last.panelUnit = 4
                cabPanelList.Last.panelName = s(1)
                cabPanelList.Last.panelDescription = s(2)
                cabPanelList.Last.panelThickness = Val(Replace(s(3), ",", "."))
                ' Field 6 holds a price per cubic metre here, and the square-metre price is
                ' derived from it with the thickness divided by 1000: a price of 1000 and
                ' thickness 19 give 1000 * 0.019 = 19.
                cabPanelList.Last.panelPriceSQM = Val(Replace(s(6), ",", ".")) * (Val(Replace(s(3), ",", ".")) / 1000)
                cabPanelList.Last.panelPriceM3 = Val(Replace(s(6), ",", "."))
                cabPanelList.Last.panelDensity = Val(Replace(s(10), ",", "."))
                cabPanelList.Last.panelTexture = INI.Lesen("material", s(1).ToString, materialPathName & "\Texturen.ini")
                If s.Length > 11 Then cabPanelList.Last.panelRawLength = Val(Replace(s(11), ",", "."))
                If s.Length > 12 Then cabPanelList.Last.panelRawWidth = Val(Replace(s(12), ",", "."))
                If s.Length > 13 Then cabPanelList.Last.panelRotateable = CInt(Val(Replace(s(13), ",", ".")))
            ElseIf s(0) = "F" Then
                mcCounter += 1
                cabVeneerList.RemoveAll(Function(o) o.veneerName = s(1))
                cabVeneerList.Add(New Veneers)
                cabVeneerList.Last.veneerName = s(1)
                cabVeneerList.Last.veneerDescription = s(2)
                cabVeneerList.Last.veneerThickness = Val(Replace(s(3), ",", "."))
                cabVeneerList.Last.veneerPriceSQM = Val(Replace(s(6), ",", "."))
                cabVeneerList.Last.veneerDensity = Val(Replace(s(10), ",", "."))
                ' Veneers, surfaces and edges take their textures from their own sections of the
                ' same INI file: furnier, oberfläche and kante.
                cabVeneerList.Last.veneerTexture = INI.Lesen("furnier", s(1).ToString, materialPathName & "\Texturen.ini")
            ElseIf s(0) = "O" Then
                mcCounter += 1
                cabSurfaceList.RemoveAll(Function(o) o.surfaceName = s(1))
                cabSurfaceList.Add(New Surfaces)
                cabSurfaceList.Last.surfaceName = s(1)
                cabSurfaceList.Last.surfaceDescription = s(2)
                cabSurfaceList.Last.surfaceThickness = Val(Replace(s(3), ",", "."))
                cabSurfaceList.Last.surfacePriceSQM = Val(Replace(s(6), ",", "."))
                cabSurfaceList.Last.surfaceTexture = INI.Lesen("oberfläche", s(1).ToString, materialPathName & "\Texturen.ini")
            ElseIf s(0) = "K" Then
                mcCounter += 1
                cabEdgeList.RemoveAll(Function(o) o.edgeName = s(1))
                cabEdgeList.Add(New Edges)
                cabEdgeList.Last.edgeName = s(1)
                cabEdgeList.Last.edgeDescription = s(2)
                cabEdgeList.Last.edgeThickness = Val(Replace(s(3), ",", "."))
                cabEdgeList.Last.edgePricePM = Val(Replace(s(6), ",", "."))
                ' An edge's field 3 can hold slash-separated values. "2/16/45" gives thickness 2,
                ' because Val stops at the slash, with minimum width 16 and maximum width 45.
                ' Widths are set only when there are at least three parts.
                Dim temp1() As String = Split(s(3), "/")
                If temp1.Length > 2 Then
                    cabEdgeList.Last.edgeMinWidth = Val(temp1(1))
                    cabEdgeList.Last.edgeMaxWidth = Val(temp1(2))
                End If
                cabEdgeList.Last.edgeTexture = INI.Lesen("kante", s(1).ToString, materialPathName & "\Texturen.ini")
                If IO.File.Exists(cabEdgeList.Last.edgeTexture) = False Then

                End If
            End If
        End While
        ' The reader is closed before saving. Then the lists are written with saveMaterial, read
        ' back with loadMaterial, and Materialset.fillAll runs on the reloaded data.
        srDB.Dispose()
        srDB = Nothing
        saveMaterial()
        loadMaterial()
        Materialset.fillAll()
    End Sub
    ''' <summary>
    ''' Reads beschlag.txt from the application's start folder and counts in bcCounter each line
    ''' whose first field begins with inFilter, then saves and reloads the hardware lists.
    ''' </summary>
    Public Sub importBeschlagTXT(inFilter As String)
        Dim bcCounter As Integer = 0
        Dim srDB As StreamReader = New StreamReader(path:=Application.StartupPath & "\beschlag.txt", encoding:=Text.Encoding.Default)
        While Not (srDB.EndOfStream)
            Dim temp As String = Trim(srDB.ReadLine)
            Dim s() As String = Split(temp, ";")
            If s(0).StartsWith(inFilter) Then
                bcCounter += 1
            End If
        End While
        srDB.Dispose()
        srDB = Nothing
        saveHardware()
        loadHardware()
    End Sub
    ''' <summary>
    ''' Nothing happens when fileName does not exist. Otherwise each [OBJ] line of type Schubkasten
    ''' becomes a cncDrawers entry, and its following [BEA] lines become that drawer's holes.
    ''' </summary>
    Public Sub importBeschlagPelraTo(ByVal fileName As String, ByVal inFilter As String)
        Dim sr As StreamReader
        Dim temp1() As String
        Dim temp As String
        Dim tempCompare As String = "[OBJ]"
        Dim tempCompare1 As String = "[BEA]"
        Dim tempCompareType As String = "Schubkasten"
        Dim tempCompareMake As String = "Zargensystem"
        Dim tempCompareMaterial As String = "Frontauszug"
        Dim drawerFamilyList As String = ";"
        If File.Exists(fileName) Then
            ' The question is shown over a new topmost form so it stays in front. Yes empties
            ' cabCNCDrawersList before the import, and No appends to the existing drawers.
            Dim result As Integer = MessageBox.Show(New Form With {.TopMost = True}, "Vorhandene Beschläge löschen?", "", MessageBoxButtons.YesNo)
            If result = DialogResult.Yes Then cabCNCDrawersList.Clear()
            sr = New StreamReader(fileName)
            ' One line is read ahead, so the loop always holds a current line in temp and temp1,
            ' and each branch reads its own next line. The loop ends only when the current line is
            ' empty at end of stream, so a blank line mid-file does not stop it.
            temp = Trim(sr.ReadLine)
            temp1 = Split(temp, ";")
            Dim cnt As Integer = 0
            While Not (temp = "" And sr.EndOfStream)
                If temp1(0) = tempCompare Then
                    ' Each field has the form key=value and keeps only the part after "=":
                    ' "Typ=Schubkasten" becomes "Schubkasten". When there is no "=", InStr returns
                    ' 0 and Mid starts at 1, keeping the whole field. An [OBJ] line needs at least
                    ' eleven fields.
                    temp1(1) = Mid(temp1(1), InStr(temp1(1), "=") + 1)
                    temp1(2) = Mid(temp1(2), InStr(temp1(2), "=") + 1)
                    temp1(3) = Mid(temp1(3), InStr(temp1(3), "=") + 1)
                    temp1(4) = Mid(temp1(4), InStr(temp1(4), "=") + 1)
                    temp1(5) = Mid(temp1(5), InStr(temp1(5), "=") + 1)
                    temp1(6) = Mid(temp1(6), InStr(temp1(6), "=") + 1)
                    temp1(7) = Mid(temp1(7), InStr(temp1(7), "=") + 1)
                    temp1(8) = Mid(temp1(8), InStr(temp1(8), "=") + 1)
                    temp1(9) = Mid(temp1(9), InStr(temp1(9), "=") + 1)
                    temp1(10) = Mid(temp1(10), InStr(temp1(10), "=") + 1)
                    ' Objects of any other type are not stored, but the inner loop still reads
                    ' past their [BEA] lines.
                    Dim objIsDrawer As Boolean = temp1(1) = tempCompareType
                    If objIsDrawer Then
                        drawerFamilyList += temp1(4) + ";"
                        cabCNCDrawersList.Add(New cncDrawers)
                        cabCNCDrawersList.Last.drawerFamilyName = temp1(4)
                        ' drawerName joins fields 4 to 10 with underscores, while drawerNameSelect
                        ' below leaves out fields 5 and 7.
                        cabCNCDrawersList.Last.drawerName = temp1(4) + "_" + temp1(5) + "_" + temp1(6) + "_" + temp1(7) + "_" + temp1(8) + "_" + temp1(9) + "_" + temp1(10)
                        ' Fields 13, 14 and 16 still hold their keys, so the value is cut after
                        ' "=" here. For a drawer, the line therefore needs at least seventeen
                        ' fields.
                        cabCNCDrawersList.Last.drawerPrice = Replace(CStr(valFromString(Mid(temp1(13), InStr(temp1(13), "=") + 1))), ",", ".")
                        cabCNCDrawersList.Last.drawerMinHeight = valFromString(Mid(temp1(14), InStr(temp1(14), "=") + 1))
                        cabCNCDrawersList.Last.drawerMinDepth = valFromString(Mid(temp1(16), InStr(temp1(16), "=") + 1))

                        ' drawerMake is 2 for "Zargensystem" and 1 otherwise, and drawerType is 2
                        ' for "Frontauszug" and 1 otherwise.
                        If temp1(2) = tempCompareMake Then
                            cabCNCDrawersList.Last.drawerMake = 2
                        Else
                            cabCNCDrawersList.Last.drawerMake = 1
                        End If
                        If temp1(3) = tempCompareMaterial Then
                            cabCNCDrawersList.Last.drawerType = 2
                        Else
                            cabCNCDrawersList.Last.drawerType = 1
                        End If
                        cabCNCDrawersList.Last.drawerNameSelect = temp1(4) + "_" + temp1(6) + "_" + temp1(8) + "_" + temp1(9) + "_" + temp1(10)
                        cabCNCDrawersList.Last.drawerSystemHeight = temp1(5)
                        cabCNCDrawersList.Last.drawerLoadCapacity = temp1(6)
                        cabCNCDrawersList.Last.drawerColor = temp1(8)
                        cabCNCDrawersList.Last.drawerOpenClose = temp1(9)
                        cabCNCDrawersList.Last.drawerFixture = temp1(10)
                        ' The whole raw [OBJ] line is kept alongside the parsed fields.
                        cabCNCDrawersList.Last.drawerWizzardString = temp
                    End If

                    temp = Trim(sr.ReadLine)
                    temp1 = Split(temp, ";")
                    cnt += 1
                    ' The loop stops at the next [OBJ] line without reading past it, so the outer
                    ' loop picks up that line as its current one.
                    Do While Not ((temp = "" And sr.EndOfStream) Or temp1(0) = tempCompare)
                        If temp1(0) = tempCompare1 And objIsDrawer Then
                            ' Hole lines are attached to the drawer just added. Those of any
                            ' other object are skipped.
                            cabCNCDrawersList.Last.drawerHoles.Add(New cncHoles)
                            cabCNCDrawersList.Last.drawerHoles.Last.holeDepth = valFromString(Mid(temp1(6), InStr(temp1(6), "=") + 1))
                            cabCNCDrawersList.Last.drawerHoles.Last.holeDiameter = valFromString(Mid(temp1(7), InStr(temp1(7), "=") + 1))
                            If Mid(temp1(5), InStr(temp1(5), "=") + 1) = "x-" Then
                                If Mid(temp1(8), InStr(temp1(4), "=") + 1) = "B01" Then
                                    cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 0
                                End If
                                ' A direction of "x-" gives (-1,0,0) and "y-" gives (0,-1,0). Any
                                ' other value leaves the direction as a new cncHoles sets it.
                                cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(-1, 0, 0)
                            ElseIf Mid(temp1(5), InStr(temp1(5), "=") + 1) = "y-" Then
                                ' With direction y- and a field 4 value of B01, the reference ID
                                ' is 1.
                                If Mid(temp1(4), InStr(temp1(4), "=") + 1) = "B01" Then
                                    cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID = 1
                                End If
                                cabCNCDrawersList.Last.drawerHoles.Last.holeDirection = New vec3DTC(0, -1, 0)
                            End If
                            ' A field 11 value of 1 adds 20 to the reference ID: a y- hole on B01
                            ' then ends up with 21.
                            If valFromString(Mid(temp1(11), InStr(temp1(11), "=") + 1)) = 1 Then cabCNCDrawersList.Last.drawerHoles.Last.holeReferenceID += 20
                            cabCNCDrawersList.Last.drawerHoles.Last.holePosX = valFromString(Mid(temp1(8), InStr(temp1(8), "=") + 1))
                            cabCNCDrawersList.Last.drawerHoles.Last.holePosY = valFromString(Mid(temp1(9), InStr(temp1(9), "=") + 1))
                            cabCNCDrawersList.Last.drawerHoles.Last.holePosZ = valFromString(Mid(temp1(10), InStr(temp1(10), "=") + 1))
                        End If
                        temp = Trim(sr.ReadLine)
                        temp1 = Split(temp, ";")
                        cnt += 1
                    Loop
                Else
                    ' Lines outside any object, such as those before the first [OBJ], are read
                    ' past without effect.
                    temp = Trim(sr.ReadLine)
                    temp1 = Split(temp, ";")
                    cnt += 1
                End If
            End While
            ' The reader is closed before the drawer list is saved and then reloaded.
            sr.Dispose()
            sr = Nothing
            saveHardware()
            loadHardware()
        End If
    End Sub
End Module
