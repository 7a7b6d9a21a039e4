' Starts a new cabinet project and reads two brace-delimited layout formats into the shared
' cabinet state held in globalVars. newProject offers to save when the current check string
' differs from the one recorded at the last reset. It then clears the cabinet and backup lists,
' rebuilds a cabinet from the main form's text boxes and, when the PelraTo option is set, picks
' and loads a start file. importAlsaVia24 and importBrararioKI both call newProject first, reset
' the dimension boxes to 1000/1000/100 and recalculate. They then parse the file with plain string
' replacements and splits rather than a parser. Both finish by redrawing cabinet 0 and zooming to
' fit, whether or not the file was found.
Imports System.Net.Http
Imports System.Reflection
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Labels
Imports devDept.Graphics
Imports devDept.Geometry.Serialization
Imports System.Windows.Forms
Imports Newtonsoft
Imports Newtonsoft.Json
Imports RestSharp

Partial Module allImports

    ''' <summary>
    ''' Resets the project to an empty cabinet. The importers below rely on this reset, but if the
    ''' user picks Cancel in the save prompt, the method returns before anything is cleared.
    ''' </summary>
    Public Sub newProject()
        ' Holds the DialogResult as a number: 6 is Yes and 2 is Cancel. No (7) matches neither
        ' branch, so the reset goes ahead without saving.
        Dim yesno As Long
        Dim maxCabCounter As Integer

        ' The check string is recorded at the end of every completed reset, so the prompt only
        ' appears when createCheckStr now yields a different string than after the last reset.
        If globalVars.lastCabCheckStr <> TelteDex2017.createCheckStr Then
            yesno = MessageBox.Show(New Form() With {.TopMost = True}, cabConstants.msgSichernJN, "", MessageBoxButtons.YesNoCancel)

            If yesno = 6 Then
                saveTC3D(-1, 0)
            ElseIf yesno = 2 Then
                ' Jumps to the end label, leaving all lists, the model and the check string
                ' untouched.
                GoTo PauseAbbrechen
            End If

        End If

        ' With maxCab set to 0 first, the loop below runs once and the combo box is refilled with
        ' the single entry "1 - " plus the name of cabinet 0, provided the list is not empty.
        globalVars.maxCab = 0
        If globalVars.cabParameterList.Count > 0 Then
            TelteDex2017.ComboBox1.Items.Clear()

            For maxCabCounter = 0 To globalVars.maxCab
                TelteDex2017.ComboBox1.Items.Add((maxCabCounter + 1).ToString() + " - " + globalVars.cabParameterList.Item(maxCabCounter).cabName)
            Next
        End If
        ' Both parameter lists and the active index are reset before addCabinetParameters runs, so
        ' the new project starts only from the current text box values.
        globalVars.cabParameterActive = 0
        globalVars.cabParameterList.Clear()
        globalVars.cabAreaParameterBackupList.Clear()

        ' CInt(Val(...)) turns a blank or non-numeric TextBoxItem9 into 0 instead of throwing.
        cabDrawing.addCabinetParameters(TelteDex2017.TextBoxItem1.Text, TelteDex2017.TextBoxItem2.Text, TelteDex2017.TextBoxItem3.Text, "0", "0", False, CInt(Val(TelteDex2017.TextBoxItem9.Text)))

        ' Clears the drawn entities so nothing from the previous project stays in the viewport
        ' before the redraw.
        TelteDex2017.Model1.Entities.Clear()
        TelteDex2017.Model1.Refresh()

        ' When startBox is True, no drawing happens here. The model stays empty unless a start
        ' file is loaded further down.
        If globalVars.startBox = False Then
            TelteDex2017.drawCabinetLocal(0)
        End If

        ' startSession for tickets
        TelteDex2017.session = New Session(New DataModel(False))

        ' These two buttons are disabled on every reset. Nothing in this file enables them again.
        TelteDex2017.ButtonItem116.Enabled = False
        TelteDex2017.ButtonItem48.Enabled = False

        ' Decides which start file to load. The two keys are read from the file named in
        ' globalVars.iniTelteDex.
        If globalVars.startPelraTo = True Then
            Dim startIniFile, startFileNumber, startFileListSplit() As String
            Dim startFileLoopCounter As Integer
            Dim fileAllIniName, startIniOpen As String

            fileAllIniName = globalVars.iniTelteDex
            startIniFile = INI.Lesen("PelraTo", "StartkorpusSelect", fileAllIniName)
            startFileNumber = INI.Lesen("PelraTo", "StartkorpusIndex", fileAllIniName)

            ' Without a stored list, the choice falls back to the single entry "Mein Startkorpus".
            ' The list is semicolon-separated, so "A;B" gives two entries.
            If startIniFile = "" Then startIniFile = "Mein Startkorpus"
            startFileListSplit = Split(startIniFile, ";")

            ' Without a stored index, the user is asked once and the answer is written back. Later
            ' resets skip the dialog.
            If startFileNumber = "" Then
                ' Places the list box exactly over the rich text box and hides the combo box and
                ' text box, so the shared dialog shows a plain pick list.
                showTickets.ListBox1.Top = showTickets.RichTextBox1.Top
                showTickets.ListBox1.Left = showTickets.RichTextBox1.Left
                showTickets.ListBox1.Height = showTickets.RichTextBox1.Height
                showTickets.ListBox1.Width = showTickets.RichTextBox1.Width
                showTickets.ListBox1.Visible = True
                showTickets.ComboBox1.Visible = False
                showTickets.Button1.Text = "Öffnen"
                showTickets.Button1.Visible = True

                showTickets.TextBox1.Visible = False
                showTickets.Label1.Visible = True

                showTickets.Text = "Startdatei wählen"
                showTickets.ListBox1.Items.Clear()

                ' Entries are numbered from 0. For example, "A;B" produces "0 - A" and "1 - B".
                For startFileLoopCounter = 0 To startFileListSplit.Length - 1
                    showTickets.ListBox1.Items.Add(CStr(startFileLoopCounter) & " - " + startFileListSplit(startFileLoopCounter))
                Next startFileLoopCounter

                ' startFileNumber is always "" in this branch, and Val("") is 0, so the dialog
                ' opens with entry 0 shown and selected.
                showTickets.Label1.Text = showTickets.ListBox1.Items.Item(CInt(Val(startFileNumber)))
                showTickets.ListBox1.SelectedIndex = CInt(Val(startFileNumber))

                showTickets.ShowDialog()

                ' The label text is stored as it is. Val below reads only its leading digits, and
                ' that number goes into the file name: "2 - ..." opens tcStart_2.tc3d in the startup
                ' folder.
                startFileNumber = showTickets.Label1.Text
                ' Stores the whole label text, not just the number. The next call reads it back
                ' and takes its leading digits with Val.
                INI.Schreiben("PelraTo", "StartkorpusIndex", startFileNumber, fileAllIniName)
            End If

            ' Only a positive number selects a numbered file, and only if that file exists.
            ' Otherwise startFileName keeps its previous value. Entry 0, blank or non-numeric text
            ' falls back to tcStart.tc3d.
            If Val(startFileNumber) > 0 Then
                startIniOpen = Application.StartupPath & "\tcStart_" & Val(startFileNumber) & ".tc3d"
                If IO.File.Exists(startIniOpen) Then globalVars.startFileName = startIniOpen
            Else
                globalVars.startFileName = Application.StartupPath & "\tcStart.tc3d"
            End If
        End If

        ' Runs whether or not PelraTo is set. Without it, startFileName keeps whatever value it
        ' already has.
        If IO.File.Exists(globalVars.startFileName) Then 'Anfangswert für Dateiname
            loadTC3D(2)
            TelteDex2017.MetroShell1.TitleText = TitleTextStr
        End If

        ' Records the state right after the reset and optional load, so the save prompt only
        ' returns after later changes.
        globalVars.lastCabCheckStr = TelteDex2017.createCheckStr

PauseAbbrechen:
    End Sub


    ''' <summary>
    ''' Clears the active cabinet's board strings before checking that the file exists, so a missing
    ''' file still leaves them empty.
    ''' </summary>
    Public Sub importAlsaVia24(fileName As String)

        Dim inputlines As IO.StreamReader
        Dim line, lineAr(), linePartAr(), importText As String
        Dim lineIndex As Integer
        Dim tempAreaWidth, seitenCabinetWidth, seitenCabinetHeight, seitenCabinetDepth, DurchgangTiefe As Double
        Dim anglez As Double

        importText = fileName
        globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAlsaVia24String.Clear()

        ' Dir with FileAttribute.Normal returns "" when no matching file exists, and the whole
        ' import is then skipped.
        If Dir(fileName.ToString(), FileAttribute.Normal) <> "" Then
            newProject()

            globalVars.cabAreaParameterBackupList.Clear()

            ' The text boxes take the numbers as text. startCalcCabinet then rebuilds the base
            ' cabinet at 1000 × 1000 × 100 before the file values are applied.
            TelteDex2017.TextBoxItem1.Text = 1000
            TelteDex2017.TextBoxItem2.Text = 1000
            TelteDex2017.TextBoxItem3.Text = 100
            TelteDex2017.startCalcCabinet()
            globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabDetailTopRightprop = 24
            globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPosRotText = ""

            inputlines = New IO.StreamReader(importText)

            ' The Finally block releases the reader even if indexing into a short field array
            ' throws. The exception still propagates to the caller.
            Try
            ' ReadToEnd consumes the whole stream on the first pass, so for a non-empty file the
            ' body runs once.
            Do While inputlines.EndOfStream = False

                ' Each Replace works on the previous result. For example, Cabinets:[{Boards:[ with
                ' quotes removed only becomes the removable "Cabinets:Boards:" after braces and
                ' brackets are stripped. "]" is kept, so a chunk that is exactly "]" marks where
                ' an array closed. Splitting on "}" leaves one chunk per object.
                lineAr = Split(Replace(Replace(Replace(Replace(Replace(Replace(Trim(inputlines.ReadToEnd), """", ""), ",{", ""), "{", ""), "[", ""), vbCrLf, ""), "Cabinets:Boards:", ""), "}")

                ' The first chunk's fields are expected at fixed comma positions: room width,
                ' height and depth, then cabinet width, height, depth and back thickness. X, Y and
                ' Z follow at positions 7 to 9.
                linePartAr = Split(lineAr(0), ",")

                'Variablen - temp

                If linePartAr.Length > 6 Then
                    ' Mid is 1-based, so the start is the prefix length plus one. For example,
                    ' "RoomWidth:3000" gives Mid(...,11) = "3000".
                    If linePartAr(0).StartsWith("RoomWidth:") = True Then
                        cabDimensions.roomWidth = cabMath.valFromString(Mid(linePartAr(0), 11))
                        ' Each recognised field is removed together with its comma, so lineAr(0)
                        ' ends up holding only the board data. That data later goes into
                        ' cabAlsaVia24String.
                        lineAr(0) = Replace(lineAr(0), linePartAr(0) + ",", "")
                    End If

                    If linePartAr(1).StartsWith("RoomHeight:") = True Then
                        cabDimensions.roomHeight = cabMath.valFromString(Mid(linePartAr(1), 12))
                        lineAr(0) = Replace(lineAr(0), linePartAr(1) + ",", "")
                    End If

                    If linePartAr(2).StartsWith("RoomDepth:") = True Then
                        ' The single RoomDepth value is used for both depth fields.
                        cabDimensions.roomDepth1 = cabMath.valFromString(Mid(linePartAr(2), 11))
                        cabDimensions.roomDepth2 = cabMath.valFromString(Mid(linePartAr(2), 11))
                        lineAr(0) = Replace(lineAr(0), linePartAr(2) + ",", "")
                    End If

                    If linePartAr(3).StartsWith("Cabinets:CabinetWidth:") = True Then
                        seitenCabinetWidth = cabMath.valFromString(Mid(linePartAr(3), 23))
                        lineAr(0) = Replace(lineAr(0), linePartAr(3) + ",", "")
                    End If

                    If linePartAr(4).StartsWith("CabinetHeight:") = True Then
                        seitenCabinetHeight = cabMath.valFromString(Mid(linePartAr(4), 15))
                        lineAr(0) = Replace(lineAr(0), linePartAr(4) + ",", "")
                    End If

                    If linePartAr(5).StartsWith("CabinetDepth:") = True Then
                        seitenCabinetDepth = cabMath.valFromString(Mid(linePartAr(5), 14))
                        lineAr(0) = Replace(lineAr(0), linePartAr(5) + ",", "")
                    End If

                    If linePartAr(6).StartsWith("BackSideThickness:") = True Then
                        DurchgangTiefe = cabMath.valFromString(Mid(linePartAr(6), 19))
                        lineAr(0) = Replace(lineAr(0), linePartAr(6) + ",", "")
                    End If

                    ' Appends the back thickness as an extra field. A missing BackSideThickness
                    ' leaves DurchgangTiefe at its default 0, so the field reads
                    ' "MaterialRWThickness:0".
                    lineAr(0) = Replace(lineAr(0), "Boards:", "") + ",MaterialRWThickness:" + CStr(DurchgangTiefe)
                End If

                ' At least ten fields are needed before index 9 is read.
                If linePartAr.Length > 9 Then
                    If linePartAr(7).StartsWith("X:") = True Then
                        ' Builds cabPosRotText as "X/Y/Z". For example, X:10, Y:0 and Z:5 give
                        ' "10/0/5".
                        globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPosRotText = CStr(cabMath.valFromString(Mid(linePartAr(7), 3)))
                        lineAr(0) = Replace(lineAr(0), linePartAr(7) + ",", "")
                    End If

                    If linePartAr(8).StartsWith("Y:") = True Then
                        globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPosRotText = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPosRotText + "/" + CStr(cabMath.valFromString(Mid(linePartAr(8), 3)))
                        lineAr(0) = Replace(lineAr(0), linePartAr(8) + ",", "")
                    End If

                    If linePartAr(9).StartsWith("Z:") = True Then
                        globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPosRotText = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPosRotText + "/" + CStr(cabMath.valFromString(Mid(linePartAr(9), 3)))
                        lineAr(0) = Replace(lineAr(0), linePartAr(9) + ",", "")
                    End If

                End If

                ' A zero back thickness sets cabDetailBack to 0. Any other value sets it to 3 and
                ' copies the thickness into both thickness fields of partType(9).
                If DurchgangTiefe = 0 Then
                    globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabDetailBack = 0
                Else
                    globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabDetailBack = 3
                    globalVars.cabParameterList.Item(globalVars.cabParameterActive).partType(9).partTypeThickness = DurchgangTiefe
                    globalVars.cabParameterList.Item(globalVars.cabParameterActive).partType(9).partTypeThicknessGes = DurchgangTiefe
                End If

                ' Sub-areas and board chunks are only processed when the text split into more than
                ' two chunks.
                If lineAr.Length > 2 Then
                    lineIndex = 0

                    'Fächer abarbeiten:
                    For Each line In lineAr

                        ' The lineIndex < lineAr.Length - 1 check keeps lineIndex + 1 inside the array. A
                        ' "]" followed by a chunk containing "Boards:" starts a sub-area.
                        If line = "]" And lineIndex < lineAr.Length - 1 Then

                            ' The chunk after a "]" describes a sub-area when it contains
                            ' "Boards:". Its own fields sit at positions 0 to 3, with X, Y and Z
                            ' at 4 to 6 and the orientation at 8.
                            If lineAr(lineIndex + 1).Contains("Boards:") = True Then

                                linePartAr = Split(lineAr(lineIndex + 1), ",")
                                ' The top-level cabinet values act as defaults for any field the
                                ' sub-area chunk does not give.
                                Dim seitenCabinetWidthZwischen As Double = seitenCabinetWidth
                                Dim seitenCabinetHeightZwischen As Double = seitenCabinetHeight
                                Dim seitenCabinetDepthZwischen As Double = seitenCabinetDepth
                                Dim DurchgangTiefeZwischen As Double = DurchgangTiefe

                                If linePartAr.Length > 6 Then

                                    If linePartAr(0).StartsWith("CabinetWidth:") = True Then
                                        seitenCabinetWidthZwischen = cabMath.valFromString(Mid(linePartAr(0), 14))
                                        lineAr(lineIndex + 1) = Replace(lineAr(lineIndex + 1), linePartAr(0) + ",", "")
                                    End If

                                    If linePartAr(1).StartsWith("CabinetHeight:") = True Then
                                        seitenCabinetHeightZwischen = cabMath.valFromString(Mid(linePartAr(1), 15))
                                        lineAr(lineIndex + 1) = Replace(lineAr(lineIndex + 1), linePartAr(1) + ",", "")
                                    End If

                                    If linePartAr(2).StartsWith("CabinetDepth:") = True Then
                                        seitenCabinetDepthZwischen = cabMath.valFromString(Mid(linePartAr(2), 14))
                                        lineAr(lineIndex + 1) = Replace(lineAr(lineIndex + 1), linePartAr(2) + ",", "")
                                    End If

                                    If linePartAr(3).StartsWith("BackSideThickness:") = True Then
                                        DurchgangTiefeZwischen = cabMath.valFromString(Mid(linePartAr(3), 19))
                                        lineAr(lineIndex + 1) = Replace(lineAr(lineIndex + 1), linePartAr(3) + ",", "")
                                    End If

                                    ' The same trimming as for the top level. The chunk is left
                                    ' holding board data plus its own back thickness.
                                    lineAr(lineIndex + 1) = Replace(lineAr(lineIndex + 1), "Boards:", "") + ",MaterialRWThickness:" + CStr(DurchgangTiefeZwischen)
                                End If

                                anglez = 0
                                ' Right and Left orientations swap width and depth. For example,
                                ' width 600 and depth 400 with Right become width 400, depth 600
                                ' and anglez 270. Left gives 90, and any other orientation keeps
                                ' the sizes with angle 0.
                                If linePartAr(8).Contains("AreaOrientation:Right") = True Then
                                    tempAreaWidth = seitenCabinetWidthZwischen
                                    seitenCabinetWidthZwischen = seitenCabinetDepthZwischen
                                    seitenCabinetDepthZwischen = tempAreaWidth
                                    anglez = 270
                                ElseIf linePartAr(8).Contains("AreaOrientation:Left") = True Then
                                    tempAreaWidth = seitenCabinetWidthZwischen
                                    seitenCabinetWidthZwischen = seitenCabinetDepthZwischen
                                    seitenCabinetDepthZwischen = tempAreaWidth
                                    anglez = 90
                                End If

                                ' Add CabinetArea:
                                cabDrawing.addCabinetParameters(seitenCabinetWidthZwischen, seitenCabinetHeightZwischen, seitenCabinetDepthZwischen, "", "", False, 3)

                                ' From here on, every write goes to whatever entry
                                ' cabParameterActive points to once addCabinetParameters has
                                ' returned.
                                If linePartAr.Length > 9 Then
                                    If linePartAr(4).StartsWith("X:") = True Then
                                        globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPosRotText = CStr(cabMath.valFromString(Mid(linePartAr(4), 3)))
                                        lineAr(lineIndex + 1) = Replace(lineAr(lineIndex + 1), linePartAr(4) + ",", "")
                                    End If
                                    If linePartAr(5).StartsWith("Y:") = True Then
                                        globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPosRotText = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPosRotText + "/" + CStr(cabMath.valFromString(Mid(linePartAr(5), 3)))
                                        lineAr(lineIndex + 1) = Replace(lineAr(lineIndex + 1), linePartAr(5) + ",", "")
                                    End If
                                    If linePartAr(6).StartsWith("Z:") = True Then
                                        globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPosRotText = globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPosRotText + "/" + CStr(cabMath.valFromString(Mid(linePartAr(6), 3)))
                                        lineAr(lineIndex + 1) = Replace(lineAr(lineIndex + 1), linePartAr(6) + ",", "")
                                    End If
                                End If

                                ' Starts the area's board list empty. The edited next chunk is
                                ' added to it on the following pass of the loop.
                                If globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAlsaVia24String Is Nothing = False Then globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAlsaVia24String.Clear()

                                lineAr(lineIndex + 1) = Replace(lineAr(lineIndex + 1), "Boards:", "")

                                ' The angle, back settings and corner value are set after the area
                                ' is added, so they land on that area's entry.
                                globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAngleZprop = anglez

                                globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabDivideBackLevel = 0

                                If DurchgangTiefeZwischen = 0 Then
                                    globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabDetailBack = 0
                                Else
                                    globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabDetailBack = 3
                                    globalVars.cabParameterList.Item(globalVars.cabParameterActive).partType(9).partTypeThickness = DurchgangTiefeZwischen
                                    globalVars.cabParameterList.Item(globalVars.cabParameterActive).partType(9).partTypeThicknessGes = DurchgangTiefeZwischen
                                End If
                                globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabDetailTopRightprop = 24

                            End If 'lineAr(lineIndex + 1).Contains("Boards:") = True Then

                        ElseIf line.Length > 10 Then

                            ' In chunks without "Area", the comma before X is removed. For
                            ' example, "...,Thickness:18,X:50" becomes "...,Thickness:18X:50"
                            ' before it is stored.
                            If line.Contains("Area") = False Then
                                line = Replace(line, ",X:", "X:")
                            End If

                            ' Only chunks longer than 10 characters are kept. Closing "]" chunks
                            ' and short leftovers are dropped.
                            globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAlsaVia24String.Add(line)
                        End If

                        ' lineIndex stands in for the For Each index, so it must advance for every
                        ' element, skipped ones included. Edits to lineAr(lineIndex + 1) take effect
                        ' because the next pass reads that element.
                        lineIndex += 1
                    Next

                End If 'lineAr.Length > 2 Then

            Loop

            Finally
            inputlines.Dispose()
            ' Setting the variable to Nothing after Dispose prevents the closed reader from being
            ' used again.
            inputlines = Nothing
            End Try

        End If 'If Dir(fileName.ToString(), FileAttribute.Normal) <> "" Then


        ' Runs even when the file did not exist, redrawing whatever state newProject or earlier
        ' imports left.
        TelteDex2017.drawCabinetLocal(0)
        TelteDex2017.Model1.Viewports.Item(0).ZoomFit()

    End Sub


    ''' <summary>
    ''' Reads the file line by line, tracking with flags whether the reader is inside "elements" and
    ''' inside "children". Each child's fields are read by nested loops that pull further lines from
    ''' the same reader.
    ''' </summary>
    Public Sub importBrararioKI(fileName As String)

        Dim inputlines As IO.StreamReader
        Dim line, importText As String
        Dim idStr, posXStr, posYStr As String

        importText = fileName
        ' Same clearing as in importAlsaVia24. It happens before the existence check.
        globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabAlsaVia24String.Clear()

        If Dir(fileName.ToString(), FileAttribute.Normal) <> "" Then
            newProject()

            globalVars.cabAreaParameterBackupList.Clear()

            TelteDex2017.TextBoxItem1.Text = 1000
            TelteDex2017.TextBoxItem2.Text = 1000
            TelteDex2017.TextBoxItem3.Text = 100
            TelteDex2017.startCalcCabinet()
            globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabDetailTopRightprop = 24

            globalVars.cabParameterList.Item(globalVars.cabParameterActive).cabPosRotText = ""

            inputlines = New IO.StreamReader(importText)

            Dim lineAr() As String
            Dim inElements As Boolean = False
            Dim inChildren As Boolean = False
            ' These are declared outside the line loop, so they carry their values from one child
            ' to the next when a child lacks that key.
            Dim parentIdStr As String = ""
            Dim typeStr As String = ""
            Dim widthStr As String = ""
            Dim heightStr As String = ""

            Do While inputlines.EndOfStream = False

                line = Trim(inputlines.ReadLine)
                line = Replace(line, """", "")

                ' Flags close innermost first. A "]" seen while inChildren is set clears only
                ' inChildren, and the next "]" clears inElements.
                If line.Contains("elements") Then
                    inElements = True
                ElseIf line.Contains("children") Then
                    inChildren = True
                ElseIf line.Contains("]") And inChildren Then
                    inChildren = False
                ElseIf line.Contains("]") And inElements Then
                    inElements = False
                End If

                lineAr = Split(line, ":")

                ' Both counters restart at 0 for every line read by the outer loop.
                Dim dividerVerticalCount As Integer = 0
                Dim dividerHorizontalCount As Integer = 0

                ' Contains is case-sensitive, so a "parentId:" line does not match "id:" here. It
                ' is only picked up by the inner loop.
                If lineAr.Length > 1 AndAlso line.Contains("id:") And inChildren Then
                    If lineAr.Length > 1 Then
                        idStr = lineAr(1)
                    End If

                    Dim childLine As String = ""
                    ' Stops at the "}," that closes a child object, or at end of stream, so a
                    ' truncated file cannot loop forever.
                    Do Until inputlines.EndOfStream Or childLine = "},"
                        childLine = Trim(inputlines.ReadLine)
                        childLine = Replace(childLine, """", "")
                        lineAr = Split(childLine, ":")

                        If lineAr.Length > 1 Then
                            If childLine.Contains("parentId:") Then
                                parentIdStr = lineAr(1)
                            ElseIf childLine.Contains("type:") Then
                                typeStr = lineAr(1)
                            ElseIf childLine.Contains("box:") Then
                                Dim boxLine As String = ""
                                ' Reads the box object up to its closing "}". Values keep any
                                ' leading space and trailing comma; for example, "width: 120,"
                                ' yields " 120,".
                                Do Until inputlines.EndOfStream Or boxLine = "}"
                                    boxLine = Trim(inputlines.ReadLine)
                                    boxLine = Replace(boxLine, """", "")
                                    lineAr = Split(boxLine, ":")

                                    If boxLine.Contains("x:") Then
                                        posXStr = lineAr(1)
                                    ElseIf boxLine.Contains("y:") Then
                                        posYStr = lineAr(1)
                                    ElseIf boxLine.Contains("width:") Then
                                        widthStr = lineAr(1)
                                    ElseIf boxLine.Contains("height:") Then
                                        heightStr = lineAr(1)
                                    End If
                                Loop

                                ' Val skips the leading space and stops at the comma, so " 120,"
                                ' compares as 120. Only dividers whose parent is "1_1" are
                                ' counted. Taller than wide counts as vertical, wider than tall as
                                ' horizontal, and equal sides count as neither.
                                If typeStr = "divider" And parentIdStr = "1_1" And Val(heightStr) > Val(widthStr) Then
                                    dividerVerticalCount += 1
                                ElseIf typeStr = "divider" And parentIdStr = "1_1" And Val(heightStr) < Val(widthStr) Then
                                    dividerHorizontalCount += 1
                                End If
                            End If
                        End If
                    Loop
                End If

            Loop

            ' The reader is closed only when the loop finishes normally, since there is no Try
            ' block here.
            inputlines.Dispose()
            inputlines = Nothing

        End If 'If Dir(fileName.ToString(), FileAttribute.Normal) <> "" Then


        ' Redraws and fits the view for whatever state the import or the reset left.
        TelteDex2017.drawCabinetLocal(0)
        TelteDex2017.Model1.Viewports.Item(0).ZoomFit()

    End Sub


End Module
