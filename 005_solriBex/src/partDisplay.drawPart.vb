Imports DevComponents
Imports devDept.Eyeshot.Entities
Imports SCG = System.Collections.Generic
Imports System.Math
Imports System.IO
Imports solriBex.INI
Imports Newtonsoft
Imports RestSharp
Imports Newtonsoft.Json
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Control
Imports devDept.Graphics
Imports devDept.Geometry

Partial Public Class partDisplay
    Inherits System.Windows.Forms.Form

    'Hier wird die aktive ID auf TRUE gesetzt, wenn eine ID durch das Detailfenster bekannt ist.
    'Dann wird der einzelne Plattennamen bei dem Bereich NAme fett angezeigt
    'Ist FALSE, dann wird bei geöffeneten Detailfenster die guz ID (vorne, hinten usw.) verwendet
    'Aber nige Attribute nicht  vorhanden sind..., deshalb auf Namen umgestellt

    'Gibt den Trenner für die Drehbank, für den Wechsel zu den klassischen Farben an.

    ''' <summary>
    ''' Both veneer combo boxes get identical entries in the form name, separator, description;
    ''' clearing first keeps repeated calls from duplicating entries.
    ''' </summary>
    Public Sub fillVeneer()
        ComboBoxEx3.Items.Clear()
        ComboBoxEx4.Items.Clear()
        For Each cabVeneer As Veneers In cabVeneerList
            ComboBoxEx3.Items.Add(cabVeneer.veneerName & trennerDescription & cabVeneer.veneerDescription)

            ComboBoxEx4.Items.Add(cabVeneer.veneerName & trennerDescription & cabVeneer.veneerDescription)

        Next

    End Sub
    ''' <summary>
    ''' Same pattern as fillVeneer, for the two surface combo boxes from cabSurfaceList.
    ''' </summary>
    Public Sub fillSurface()
        ComboBoxEx5.Items.Clear()
        ComboBoxEx6.Items.Clear()
        For Each cabSurface As Surfaces In cabSurfaceList
            ComboBoxEx5.Items.Add(cabSurface.surfaceName & trennerDescription & cabSurface.surfaceDescription)

            ComboBoxEx6.Items.Add(cabSurface.surfaceName & trennerDescription & cabSurface.surfaceDescription)

        Next

    End Sub
    ''' <summary>
    ''' Fills all four edge combo boxes with the same list.
    ''' </summary>
    Public Sub fillEdge()
        ComboBoxEx7.Items.Clear()
        ComboBoxEx8.Items.Clear()
        ComboBoxEx9.Items.Clear()
        ComboBoxEx10.Items.Clear()
        For Each cabEdge As Edges In cabEdgeList
            ComboBoxEx7.Items.Add(cabEdge.edgeName & trennerDescription & cabEdge.edgeDescription)

            ComboBoxEx8.Items.Add(cabEdge.edgeName & trennerDescription & cabEdge.edgeDescription)

            ComboBoxEx9.Items.Add(cabEdge.edgeName & trennerDescription & cabEdge.edgeDescription)

            ComboBoxEx10.Items.Add(cabEdge.edgeName & trennerDescription & cabEdge.edgeDescription)

        Next

    End Sub
    ''' <summary>
    ''' Runs findCNCPath for its effect on tccncExportPath, cncOutSubPath and cncOutPath, then
    ''' returns cncOutPath; if the INI key CNC/Export is empty, findCNCPath changes nothing and the
    ''' earlier value of cncOutPath is returned.
    ''' </summary>
    Public Function cncWriteFindCNCPath() As String


            findCNCPath()

            Dim cncOutPathLocal As String = cncOutPath

            Return cncOutPathLocal

    End Function
    ''' <summary>
    ''' Exports one part with an output path chosen by the caller: the part is placed on XY, its
    ''' cutouts are applied, and writeTopBottom is called; the placed copy is published through
    ''' partCNC and tcCNC.partCNCUse, while writeTopBottom receives the original definition
    ''' partDefIN.
    ''' </summary>
    Public Sub cncWriteTopBottom(ByVal partDefIN As cabParts,
                                 ByVal cncOutPathIN As String,
                                 ByVal firstPart As Boolean,
                                 ByVal lastPart As Boolean,
                                 ByVal newcabinet As Boolean)

        ' Overwrites the shared output path with the caller's value, so that value is the one in
        ' cncOutPath when writeTopBottom runs.
        cncOutPath = cncOutPathIN

        ' Read again for every part, so a change in the INI file takes effect on the next part.
        INIRotate180 = Lesen("CNC", "Rotate180", iniTelteDex)

        ' In startBox mode, parts of type 32, 52 or 17 are not exported at all.
        If startBox = True And (partDefIN.partType = 32 Or partDefIN.partType = 52 Or partDefIN.partType = 17) Then

        Else
            ' Same filter as in drawPart: types 1 to 997, and names other than "CA" and "CI".
            If partDefIN.partType > 0 And partDefIN.partType < 998 And partDefIN.partName <> "CA" And partDefIN.partName <> "CI" Then
                Dim partIN As cabParts = placePartOnXY(partDefIN)

                partCNC = partIN
                tcCNC.partCNCUse = partIN


                ' Cutouts are checked against both the bottom and the top polygon before
                ' calcPolygonNoEdges runs; parts without cutouts skip all three calls.
                If partIN.partCutouts.Count > 0 Then
                    checkForCutouts(partIN.partPolygonBottom, partIN.partCutouts)
                    checkForCutouts(partIN.partPolygonTop, partIN.partCutouts)

                    calcPolygonNoEdges(partIN)
                End If


                writeTopBottom(partDefIN, firstPart, lastPart, newcabinet)

            End If

        End If
    End Sub
    ''' <summary>
    ''' Draws the given parts into the detail viewport one after another, hiding the previous part's
    ''' entities while each new one is drawn and recording its entity range. If there are several
    ''' parts and ButtonX6 has text, it writes each part to CNC. At the end it shows everything and
    ''' zooms to fit.
    ''' </summary>
    Public Sub drawPart(ByVal partsDef As List(Of cabParts), ByVal cabID As Integer)


        Dim actualEntityStart As Integer = ViewportLayout1Detail.Entities.Count
        Dim actualEntityLast As Integer = ViewportLayout1Detail.Entities.Count


        Dim partAutoColor As Integer

        frontIDUsed = ""
        ' The option handlers do not redraw while the part's own values are put into the controls.
        formLoading = True

        ButtonX3.Enabled = True

        ' cabID 0 starts a fresh view. For a later cabinet, the range 0 to Count-1 makes the first
        ' drawn part hide everything already in the viewport.
        If cabID = 0 Then
            ViewportLayout1Detail.Entities.Clear()
            actualEntityStart = 0
            actualEntityLast = 0
            partEntityStart.Clear()
            partEntityEnd.Clear()
            escPressed = False

        Else
            actualEntityStart = 0
            actualEntityLast = ViewportLayout1Detail.Entities.Count - 1

        End If


        movePartX = 0
        movePartY = cabID * 3000

        Dim partCount As Integer = 1
        partMax = 0
        partsInCount = partsDef.Count

        ' For an export run (several parts, ButtonX6 has text), the dated output folder is created
        ' once, before the loop. For a single part, the two connection combo boxes are rebuilt
        ' instead.
        If partsDef.Count > 1 And ButtonX6.Text <> "" Then
            'ACHTUNG. Hier wird der PFAD erstellt, die INI-Datei geöffnet!!!
            findCNCPath()

        ElseIf partsDef.Count = 1 Then 'Aufräumen!! Eintrag beim Wechsel im Detailfenster löschen. 08.12.2022
            Dim cutoutList As String = ""
            ComboBoxEx12.Items.Clear()
            ' The blank first entry is only offered when startPelraTo is False; "---" is always
            ' added.
            If startPelraTo = False Then
                ComboBoxEx12.Items.Add("")

            End If
            ComboBoxEx12.Items.Add("---")
            ComboBoxEx13.Items.Clear()
            If startPelraTo = False Then
                ComboBoxEx13.Items.Add("")
            End If
            ComboBoxEx13.Items.Add("---")

            TextBoxX40.Text = partsDef(0).partRemark

            ' Shelf parts take their choices from the main window's ComboBoxItem7, others from
            ' cabCNCConnectionList. cutoutList collects ";name;" tokens to skip duplicates and
            ' blank names, so the names A, A, B add A and B and leave ";A;;B;".
            If partsDef(0).partName = nameFachBoden Then

                For Each cutout As Object In TelteDex2017.ComboBoxItem7.Items
                    If cutoutList.Contains(";" & cutout.ToString & ";") = False And Len(Trim(cutout.ToString)) > 0 Then
                        ComboBoxEx12.Items.Add(cutout.ToString)
                        ComboBoxEx13.Items.Add(cutout.ToString)
                        cutoutList = cutoutList & ";" & cutout.ToString & ";"
                    End If
                Next

            Else
                For Each cabCNCConnection As cncConnections In cabCNCConnectionList
                    If cutoutList.Contains(";" & cabCNCConnection.connectionName & ";") = False And Len(Trim(cabCNCConnection.connectionName)) > 0 Then
                        ComboBoxEx12.Items.Add(cabCNCConnection.connectionName)
                        ComboBoxEx13.Items.Add(cabCNCConnection.connectionName)
                        cutoutList = cutoutList & ";" & cabCNCConnection.connectionName & ";"
                    End If
                Next

            End If
        End If


        ' This count applies only the type and name filter; the wall, ceiling and polygon checks
        ' of the loop below are not applied here.
        For Each partIN As cabParts In partsDef
            If partIN.partType > 0 And partIN.partType < 998 And partIN.partName <> "CA" And partIN.partName <> "CI" Then
                partMax = partMax + 1
            End If
        Next

        ' Both flags are True only for the first part written to CNC and are passed to
        ' writeTopBottom as firstPart and newcabinet.
        Dim partsSTART As Boolean = True 'Damit das erste Part beim ersten Teil geöffnet wird
        Dim partsSICHTBARSTART As Boolean = True
        Dim lastPart As Boolean = False

        Try

            ' Number of parts this loop will write, so lastPart is set on the last of them.
            Dim partExportMax As Integer = 0
            For Each partIN As cabParts In partsDef
                If partIN.partType > 0 And partIN.partType < 998 And partIN.partName <> "CA" And partIN.partName <> "CI" And
                    InStr(partIN.partName, nameWall) = 0 And InStr(partIN.partName, nameCeiling) = 0 And partIN.partPolygonBottom IsNot Nothing Then
                    If Not (partsDef.Count = cabParameterList(cabID).cabPartList.Count AndAlso Not cabParameterList(cabID).partType(partIN.partType).partTypeExportCNC) Then
                        partExportMax = partExportMax + 1
                    End If
                End If
            Next

            For Each partIN As cabParts In partsDef

                '0/998: Für Einstellungen, muessen hier aber noch los gefiltert werden.
                '997: Für alles was später einzeln kommen sollte, z.B. Böden, die Bohrungen bekommen
                If partIN.partType > 0 And partIN.partType < 998 And partIN.partName <> "CA" And partIN.partName <> "CI" And
                    InStr(partIN.partName, nameWall) = 0 And InStr(partIN.partName, nameCeiling) = 0 And partIN.partPolygonBottom IsNot Nothing Then

                    ' A part is skipped only when partsDef holds the whole cabinet, shown by its
                    ' count matching cabPartList, and its part type has partTypeExportCNC set to
                    ' False; a single opened part is always drawn.
                    Dim exportCNC As Boolean = True

                    'partsDefList When the complete cabinet is generated(2970)
                    'partList in Cabinet
                    If partsDef.Count = cabParameterList(cabID).cabPartList.Count Then 'When the complete cabinet is generated (and not only open a new part) (argh beim ZS-002 passt das nicht mehr)
                        If Not cabParameterList(cabID).partType(partIN.partType).partTypeExportCNC Then
                            exportCNC = False
                        End If
                    End If

                    If exportCNC Then

                        ' With partCount 1, partMax 5, cabID 0 and maxCab 2, the title reads "name
                        ' : 1/5 Cabinet:1/3".
                        Me.Text = partIN.partName & " : " & partCount & "/" & partMax & " Cabinet:" & cabID + 1 & "/" & maxCab + 1


                        partCount = partCount + 1

                        ' Hides the previous range so only the part being drawn is visible;
                        ' skipped while actualEntityLast is 0. The new start index is the entity
                        ' count before drawing.
                        If actualEntityLast > 0 Then
                            For i = actualEntityStart To actualEntityLast
                                ViewportLayout1Detail.Entities.Item(i).Visible = False
                            Next
                        End If
                        actualEntityStart = ViewportLayout1Detail.Entities.Count()

                        ' The INI file is read for every part to choose the drawing routine:
                        ' AllInDXF gives the 2D mesh, AllInBlumDXF gives the BRep merge (only with
                        ' several parts), and otherwise the 3D merge mesh is used.
                        If escPressed = False And Lesen("CNC", "AllInDXF", iniTelteDex) = "1" Then
                            drawPanel2DMesh(partIN, False)
                        ElseIf escPressed = False And Lesen("CNC", "AllInBlumDXF", iniTelteDex) = "1" And partsDef.Count > 1 Then
                            drawPanel3DMergeMeshBRep(partIN, False)
                        ElseIf escPressed = False Then
                            drawPanel3DMergeMeshSolid(partIN, False)
                        Else

                        End If

                        If partsDef.Count > 1 And ButtonX6.Text <> "" Then

                            ' Once set, lastPart stays True for every remaining part of this call.
                            If partCount - 1 = partExportMax Then
                                lastPart = True
                            End If
                            tcCNC.partCNCUse = partCNC 'Hier muss die Zuweisung sein, weil dass TAB CNC umgeschaltet wurde und die ID dann falsch ist
                            writeTopBottom(partIN, partsSTART, lastPart, partsSICHTBARSTART)
                            partsSICHTBARSTART = False 'Ein CAB
                            partsSTART = False 'Mehere Teilen

                        End If

                        ' The range is recorded even if nothing was drawn, which keeps the three
                        ' parallel lists aligned.
                        actualEntityLast = ViewportLayout1Detail.Entities.Count() - 1

                        partEntityStart.Add(actualEntityStart)
                        partEntityEnd.Add(actualEntityLast)
                        partsOPT.Add(partIN)

                        ViewportLayout1Detail.Refresh()

                        ' Only a single opened part becomes the active part.
                        If partsDef.Count = 1 Then
                            partActiveID = partIN.idPartStr
                        End If


                    End If

                ElseIf (InStr(partIN.partName, nameWall) <> 0 And Not (partsDef.Count = cabParameterList(cabID).cabPartList.Count)) Then


                    If escPressed = False And Lesen("CNC", "AllInDXF", iniTelteDex) = "1" Then
                        drawPanel2DMesh(partIN, False)
                    ElseIf escPressed = False Then
                        drawPanel3DMergeMeshSolid(partIN, False)
                    Else

                    End If

                End If

            Next

        Catch ex As Exception
            'Fangen, wenn die Anzahl der Teile Koll
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

        ' The remark box and the material and edge fields belong to one part, so with several
        ' parts they are disabled or emptied.
        If partsDef.Count = 1 Then
            TextBoxX40.Enabled = True
        Else
            TextBoxX40.Enabled = False
            ComboBoxEx2.Text = ""
            TextBoxX36.Text = "" 'BohrungText aktualisieren
            TextBoxX38.Text = "" 'FräsText aktualisieren
            TextBoxX38.Text = "" 'Tastature Aufruf
            TextBoxX35.Text = "" 'Tastature Aufruf
            TextBoxX36.Text = ""
            ComboBoxEx2.Text = ""
            ComboBoxEx3.Text = ""
            ComboBoxEx4.Text = ""
            ComboBoxEx5.Text = ""
            ComboBoxEx6.Text = ""
            ComboBoxEx8.Text = ""
            ComboBoxEx7.Text = ""
            ComboBoxEx9.Text = ""
            ComboBoxEx10.Text = ""
        End If


        ' Undoes the hiding done in the loop so all drawn parts are visible for ZoomFit.
        For i As Integer = 0 To ViewportLayout1Detail.Entities.Count - 1
            ViewportLayout1Detail.Entities(i).Visible = True
        Next


        ViewportLayout1Detail.UpdateBoundingBox()
        ViewportLayout1Detail.ZoomFit()
        ViewportLayout1Detail.Refresh()

        ' Editing stays disabled in startPelraTo mode when partActiveIDs is only the separator ";".
        If startPelraTo = True And partActiveIDs = ";" Then
            ButtonX3.Enabled = False
        End If
        formLoading = False


    End Sub

    ''' <summary>
    ''' Does nothing unless the INI key CNC/Export is set. Otherwise it sets tccncExportPath from
    ''' Export_Path and builds cncOutPath, either that folder itself or a subfolder named after the
    ''' date or the last loaded file.
    ''' </summary>
    Private Sub findCNCPath()

        If Lesen("CNC", "Export", iniTelteDex) <> "" Then
            ' Year, month and day are joined without zero padding, so month 3 and day 5 give the
            ' year followed by "35".
            Dim dateString As String = Date.Now.Year.ToString & Date.Now.Month.ToString & Date.Now.Day.ToString
            Dim timeString As String = Date.Now.Ticks.ToString
            Dim exportNo As Integer = 1

            ' A loaded file other than TCSTART.TC3D names the folder instead of the date: its file
            ' name up to the first dot, so "Kitchen.tc3d" gives "Kitchen".
            If File.Exists(lastFileFileName) And UCase(lastFileFileName).Contains("TCSTART.TC3D") = False Then
                dateString = Split(Split(lastFileFileName, "\").Last, ".")(0)
            End If

            ' In startBox mode, non-empty text in the main window's TextBoxItem8 overrides both
            ' the date and the file name.
            If startBox = True And TelteDex2017.TextBoxItem8.Text <> "" Then
                dateString = TelteDex2017.TextBoxItem8.Text
            End If


            tccncExportPath = Lesen("CNC", "Export_Path", iniTelteDex)

            ' Flat output: with SortMaterial not "True" and NoSubDirectories "True", files go
            ' straight into Export_Path with no subfolder.
            If Lesen("CNC", "SortMaterial", iniTelteDex) <> "True" And Lesen("CNC", "NoSubDirectories", iniTelteDex) = "True" Then
                cncOutPath = tccncExportPath
                cncOutSubPath = ""
            Else

                ' Takes the first free numbered suffix: if name_1 and name_2 exist, name_3 is
                ' used.
                While (1 = 1)
                    'Fange an undersuche ob es diese Datei gib
                    If System.IO.Directory.Exists(tccncExportPath & "\" & dateString & "_" & exportNo) Then
                        exportNo = exportNo + 1
                    Else
                        cncOutSubPath = dateString & "_" & exportNo
                        Exit While
                    End If
                End While

                ' With several layouts but a single INI entry, the subfolder is the plain name
                ' without a number, so an existing folder of that name is reused; splitting an
                ' empty INI value yields one element.
                Dim layoutList() As String = Split(Lesen("CNC", "Export_layout_Multi", iniTelteDex), ";")
                Dim iniList() As String = Split(Lesen("CNC", "Export_INI_Multi", iniTelteDex), ";")
                If layoutList.Length > 1 And iniList.Length = 1 Then
                    cncOutSubPath = dateString
                End If

                ' Creates the subfolder if it is missing and points cncOutPath at it; if MkDir
                ' throws, the error is shown and cncOutPath still points at the new subfolder.
                Try
                    If Not System.IO.Directory.Exists(tccncExportPath & "\" & cncOutSubPath) Then
                        MkDir(tccncExportPath & "\" & cncOutSubPath)

                    End If
                    cncOutPath = tccncExportPath & "\" & cncOutSubPath
                    cncOutSubPath = cncOutSubPath
                Catch ex As Exception
                    cncOutPath = tccncExportPath & "\" & cncOutSubPath
                    System.Windows.Forms.MessageBox.Show(ex.Message)
                Finally

                End Try

            End If

        End If

    End Sub

End Class
