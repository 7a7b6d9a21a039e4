' Prepares per-part data for CNC program output. initializeEVar fills a fresh exchangeVar record
' with an id and the part's length, width and depth as dot-decimal strings, and it records the
' current output file's name and path from the module-level fs stream. findFileNameExists builds
' an output path that does not clash with an existing file, and it can transliterate the file name
' first. HOPMitDLLErzeugen drives external HOPS COM components to turn a .hop file into UPS and
' WMF output, and it can also run a postprocessor. The module fields hold the counter, name
' settings and HOPS folder these routines share, so fs must refer to a stream before
' initializeEVar runs.
Imports System.Drawing.Point
Imports ccWD
Imports System.IO
Imports System.Math
Imports System.Data.OleDb
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics

Partial Module tcCNC
    ''' <summary>
    ''' Counter behind eVar.id; it grows on every initializeEVar call and is not reset in this
    ''' module, so ids run 1, 2, 3 across calls.
    ''' </summary>
    Dim tcnC As Integer
    ''' <summary>
    ''' Only the value "1" turns on file-name transliteration in findFileNameExists.
    ''' </summary>
    Dim translateCNCName As String
    Dim cncNameOhneExt As String
    Dim cncName As String
    Dim cncNamePath As String

    ''' <summary>
    ''' Stream whose Name initializeEVar splits into file name and path; it must be assigned before
    ''' that call.
    ''' </summary>
    Dim fs As FileStream
    ''' <summary>
    ''' Folder that must contain hops.exe for HOPMitDLLErzeugen to do anything.
    ''' </summary>
    Dim INIHOPSPath As String


    Public Sub initializeEVar()
        ' A new structure resets every field to Nothing or zero, so values from the previous part
        ' never carry over.
        eVar = New exchangeVar
        tcnC += 1
        eVar.id = CStr(tcnC)
        CAMIDcnc += 1

        If partCNCUse.partListArray(1) = nameRail Then
            partCNCUse.partListArray(2) = partCNCUse.partListArray(2)
        End If


        ' Splitting on the backslash leaves the file name as the last element, for example
        ' "D:\out\door1.x" gives "door1.x"; cncNameOhneExt then removes "." & ext3dc from it.
        Dim strArray() As String = Split(fs.Name, "\")

        cncName = strArray.Last
        cncNameOhneExt = Replace(strArray.Last, "." & ext3dc, "")
        cncNamePath = fs.Name

        ' Decimal commas become dots, so 600,5 is written as 600.5 whatever the locale. With edge
        ' premilling on a formatted part, length and width come from list columns 46 and 47, while
        ' depth still comes from lengthZprop.
        If premillEdge And premillEdgeMM > 0 And formatPart Then
            eVar.pl = Replace(partCNCUse.partListArray(46).ToString, ",", ".")
            eVar.pb = Replace(partCNCUse.partListArray(47).ToString, ",", ".")
            eVar.pd = Replace(partCNCUse.lengthZprop.ToString, ",", ".")

            ' Rotating the part on the machine swaps these two, so column 47 becomes the length;
            ' the INI flag is compared without regard to case.
            If partCNCUse.rotateOnCNC = 1 And INIRotateToX.ToUpper = "TRUE" Then
                eVar.pl = Replace(partCNCUse.partListArray(47).ToString, ",", ".")
                eVar.pb = Replace(partCNCUse.partListArray(46).ToString, ",", ".")
            End If
        Else
            eVar.pl = Replace(partCNCUse.lengthXprop.ToString, ",", ".")
            eVar.pb = Replace(partCNCUse.lengthYprop.ToString, ",", ".")
            eVar.pd = Replace(partCNCUse.lengthZprop.ToString, ",", ".")

            ' A Z extent above the part thickness makes list columns 2, 3 and 4 replace all three
            ' measured values.
            If partCNCUse.lengthZprop > partCNCUse.partThickness Then
                eVar.pl = Replace(partCNCUse.partListArray(2).ToString, ",", ".")
                eVar.pb = Replace(partCNCUse.partListArray(3).ToString, ",", ".")
                eVar.pd = Replace(partCNCUse.partListArray(4).ToString, ",", ".")
            Else
                ' Otherwise the list length is taken only when list width and depth already match
                ' the measured ones as text and only the length differs; for example, measured
                ' 800/400/19 against list 802/400/19 gives pl 802.
                If Replace(partCNCUse.partListArray(3).ToString, ",", ".") = eVar.pb And Replace(partCNCUse.partListArray(4).ToString, ",", ".") = eVar.pd And Replace(partCNCUse.partListArray(2).ToString, ",", ".") <> Replace(eVar.pl, ",", ".") Then
                    eVar.pl = Replace(partCNCUse.partListArray(2).ToString, ",", ".")
                    eVar.pb = Replace(partCNCUse.partListArray(3).ToString, ",", ".")
                    eVar.pd = Replace(partCNCUse.partListArray(4).ToString, ",", ".")
                End If
            End If
        End If
        ' Runs after all the branches above, so it swaps whichever length and width they chose;
        ' these comparisons are case-sensitive, so "true" would not match "True".
        If INIRotate90 = "11" And workSide = 2 And INIHDrillInOwnFile = "True" Then
            Dim lengthBeforeSwap As String = eVar.pl
            eVar.pl = eVar.pb
            eVar.pb = lengthBeforeSwap
        End If

    End Sub

    'extension geht bei rohrern nicht

    Public Function findFileNameExists(fileNameCNC As String, extCNC As String) As String
        ' Transliteration changes only the text after the last backslash: umlauts become two
        ' letters, ß becomes ss, and spaces, forward slashes and double quotes become underscores.
        ' The result then replaces every occurrence of the original name in the full path.
        Dim strArraynV() As String = Split(fileNameCNC, "\")
        If translateCNCName = "1" Then
            Dim cncName As String = strArraynV.Last
            cncName = Replace(cncName, "ä", "ae")
            cncName = Replace(cncName, "Ä", "Ae")
            cncName = Replace(cncName, "ö", "oe")
            cncName = Replace(cncName, "Ö", "Oe")
            cncName = Replace(cncName, "ü", "ue")
            cncName = Replace(cncName, "Ü", "Ue")
            cncName = Replace(cncName, "ß", "ss")
            cncName = Replace(cncName, " ", "_")
            cncName = Replace(cncName, "/", "_")
            cncName = Replace(cncName, Chr(34), "_")
            fileNameCNC = Replace(fileNameCNC, strArraynV.Last, cncName)
        End If


        ' The extension is appended here, so fileNameCNC must be passed without one.
        If File.Exists(fileNameCNC & "." & extCNC) = False Then
            findFileNameExists = fileNameCNC & "." & extCNC
        Else
            ' With checkCNCPath set to "1" in the INI, an existing file is reused as the target
            ' instead of a new name being chosen.
            If INI.Lesen("CNC", "checkCNCPath", iniTelteDex) = "1" Then
                findFileNameExists = fileNameCNC & "." & extCNC
                Exit Function
            End If

            Dim ze As Integer = 1
            ' The first candidate appends the letter a (Chr(97)); later candidates add an
            ' underscore and a counter starting at 2, so with door.mpr and doora.mpr present the
            ' result is door_2.mpr.
            Dim dateinameEinzel As String = fileNameCNC & Chr(96 + ze)

            Do While File.Exists(dateinameEinzel & "." & extCNC)
                ze += 1
                dateinameEinzel = fileNameCNC & "_" & ze
            Loop
            findFileNameExists = dateinameEinzel & "." & extCNC
            Exit Function
        End If
    End Function

    Sub HOPMitDLLErzeugen(DLLHOPFileName As String)
        ' All COM objects are late bound through Object, so their member names are checked only at
        ' run time.
        Dim aH, HopMacro, HopsSettings, NCDataPictureExport, f3dpost As Object, HOPsFileForCNC As String, sicherungskopieCreate As String
        ' Without hops.exe in INIHOPSPath the sub returns quietly and leaves the file untouched.
        If File.Exists(INIHOPSPath & "\hops.exe") Then
            ' A useHOPSDLL value above 1 also runs the postprocessor after the export.
            If useHOPSDLL > 1 Then
                sicherungskopieCreate = "1"
            End If
            Try

                Dim DLLNCData As Object
                HopMacro = CreateObject("Hops_DLLInterface.HopMacro")
                HopsSettings = CreateObject("Hops_DLLInterface.HopsSettings")
                NCDataPictureExport = CreateObject("NC_Data.NCDataPictureExport")

                Dim loadResult As Integer = HopMacro.Load(DLLHOPFileName)
                ' aH is passed to CreateNCData and checked afterwards; the export steps run only
                ' when it then equals the empty string, and otherwise nothing is written.
                DLLNCData = HopMacro.CreateNCData(aH)

                If aH = "" Then
                    ' The UPS file always goes to the fixed name FN.ups under the postprocessor
                    ' folder, so each call overwrites the one before.
                    HOPsFileForCNC = HopsSettings.HopsPostprozessorPath & "UPS\FN.ups"
                    DLLNCData.SaveUPS(HOPsFileForCNC)
                    ' The WMF picture is saved beside the source file; only a lowercase ".hop" is
                    ' replaced.
                    NCDataPictureExport.SaveWMFFile(DLLNCData, Replace(DLLHOPFileName, ".hop", ".wmf"))
                    If sicherungskopieCreate = "1" Then
                        f3dpost = CreateObject("PPBasic.PostStartManager")
                        ' The postprocessor takes the name stored in the macro, and StartPost gets
                        ' the NC data together with the UPS path written above.
                        f3dpost.PPName = HopMacro.NCData_Post
                        f3dpost.BasicPost.ShowPPFormKind = 0
                        f3dpost.StartPost(DLLNCData, HOPsFileForCNC, 0)


                    End If

                End If
                DLLNCData = Nothing
                f3dpost = Nothing

                HopMacro = Nothing
                HopsSettings = Nothing
            Catch ex As Exception
                ' Any exception from the COM calls is caught here and only shown in a message box,
                ' so callers are not told of the failure.
                MsgBox("Fehler bei DLL kommunikation!")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Holds one machining record mostly as text fields; as a Structure it is copied by value, and
    ''' initializeEVar replaces eVar with a fresh instance for each part.
    ''' </summary>
    Structure exchangeVar
        Public name As String
        Public material As String
        Public mattyp As String
        Public kv As String                 'Verleimvorsatz
        Public kh As String
        Public kl As String
        Public kr As String
        Public kvd As String                'Verleimvorsatz
        Public khd As String
        Public kld As String
        Public krd As String
        Public wl As String                 'Wuchslänge ohneVerleimvorsatz
        Public wr As String
        Public wv As String                 'Verleimvorsatz
        Public wh As String
        Public zugabeL As String            'Prozessierzugabe
        Public zugabeB As String
        ''' <summary>
        ''' pl, pb and pd get the part length, width and depth from initializeEVar, with dots as
        ''' decimal separators.
        ''' </summary>
        Public pl As String
        Public pb As String
        Public pd As String
        Public x As String
        Public y As String
        Public z As String
        Public xplus1 As String
        Public yplus1 As String
        Public zplus1 As String
        Public xminus1 As String
        Public yminus1 As String
        Public zminus1 As String
        Public t As String
        Public wzg As String                'WerkzeugNr
        Public x1 As String
        Public x2 As String
        Public x0 As String
        Public x3 As String
        Public y1 As String
        Public y2 As String
        Public y0 As String
        Public y3 As String
        Public z1 As String
        Public z2 As String
        Public z0 As String
        Public z3 As String
        Public r As String                  'Radius
        Public diameter As String
        Public WI As String
        Public WO As String
        Public DS As String
        Public mpx As String                'Mittelpunkt X
        Public mpy As String                'Mittelpunkt Y
        Public angleStart As String         'Winkel Start
        Public angleEnd As String           'Winkel Ende
        Public rplus1 As String
        Public rminus1 As String
        Public mpxplus1 As String
        Public mpyplus1 As String
        Public mpxminus1 As String
        Public mpyminus1 As String
        Public nl As String                 'Kantenbreite vorne
        Public nb As String                 'Kantenbreite hinten
        Public nwinkel As String
        Public nwinkelalpha As String
        Public nza As String
        ''' <summary>
        ''' Filled from the tcnC counter in initializeEVar.
        ''' </summary>
        Public id As String
        Public kid As String
        Public nid As String
        Public CAMid As String
        Public abstandLR As String
        Public anzahlLR As String
        Public richtungX As String
        Public richtungY As String
        Public WKZkorr As String
        Public WKZnr As String
        Public AnAbfahr As String
        Public TascheWinkel As String
        Public TascheWinkelZ As String
        ''' <summary>
        ''' Unlike most fields, these angles and Papl are numeric, so they start at zero rather than
        ''' Nothing in a new instance.
        ''' </summary>
        Public HBWinkelZ As Double
        Public ClamexWinkelV As Double
        Public ClamexZPosAngle As Double
        Public Papl As Integer
        Public TascheL As String
        Public TascheB As String
        Public OffsetX As String
        Public OffsetY As String
        Public workArea As String
        Public edgeStr As String            'Kante vorne hinten...
        Public edgeL As String
        Public edgeR As String
        Public edgeF As String
        Public edgeB As String
        Public plRohteil As String          'L Rohteil
        Public pbRohteil As String          'B Rohteil
        Public drillMode As String
        Public closeContour As String
        Public vAF As String                'vorschubAufFase
        Public vAF6000 As String
        Public backRebateDepth As String
        Public backRebateWidthFront As String            ''BreiteVorne = backRebateWidthFront
        Public backRebateWidthRight As String
        Public backRebateWidthBack As String
        Public backRebateWidthLeft As String
    End Structure

End Module
