Imports System.IO
Imports System.Text
Imports solriBex.tcGlobal
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Net.Http
Imports System.Security.Cryptography.X509Certificates
Imports Newtonsoft.Json

Partial Module tcCNC



    ''' <summary>
    ''' Loads the CNC export options in two stages: it always reads the "CNC" section and the HOPS
    ''' path of the settings file into the INI* string globals, then, if inDat names a parameter
    ''' file, parses that file's key=value lines into further module-level globals until
    ''' "&lt;/Para&gt;". From both sources it then derives formatPart, premillEdge, premillEdgeMM
    ''' and the panel offsets, and collects the file's remaining opening tags into listLayout. All
    ''' results are shared module state, so this must run before code that reads them, and globals
    ''' not reset here keep whatever a previous call left in them.
    ''' </summary>
    Sub ParaLesen(inDat As String)
        'LinkerFunktionen.ParaLesen liest die CNC-Parameter von der "prg.ini" (inDat wurde nicht übergeben!)

        ININesting = INI.Lesen("CNC", "Nesting", iniTelteDex)
        ' Each value comes back as a string from the settings file and is read on every call, even
        ' when no parameter file is given.
        INIFormat = INI.Lesen("CNC", "Format", iniTelteDex)
        INIFormatShapesOnly = INI.Lesen("CNC", "FormatShapesOnly", iniTelteDex)
        INIPremillEdges = INI.Lesen("CNC", "PremillEdge", iniTelteDex)
        INIKAMPremillMM = INI.Lesen("CNC", "KAMPremillMM", iniTelteDex)
        INIExportOnlyWithHoles = INI.Lesen("CNC", "ExportOnlyWithHoles", iniTelteDex)
        INICNC2NoEdges = INI.Lesen("CNC", "CNC2NoEdges", iniTelteDex)
        INIHDrillInOwnFile = INI.Lesen("CNC", "HDrillInOwnFile", iniTelteDex)
        INIAddLength = INI.Lesen("CNC", "AddLength", iniTelteDex)
        INIAddWidth = INI.Lesen("CNC", "AddWidth", iniTelteDex)
        INIAngularSawOwnFile = INI.Lesen("CNC", "AngularSawOwnFile", iniTelteDex)
        INIFormatDoorFirst = INI.Lesen("CNC", "FormatDoorFirst", iniTelteDex)
        INIFormatAllFirst = INI.Lesen("CNC", "FormatAllFirst", iniTelteDex)
        INIHDrillInTop = INI.Lesen("CNC", "HDrillInTop", iniTelteDex)
        INIHDrillInBottom = INI.Lesen("CNC", "HDrillInBottom", iniTelteDex)
        INIRotateToX = INI.Lesen("CNC", "RotateToX", iniTelteDex)
        INIRotate180 = INI.Lesen("CNC", "Rotate180", iniTelteDex)
        INIFormat3Sides = INI.Lesen("CNC", "Format3Sides", iniTelteDex)
        INIOffsetFormatCutouts = INI.Lesen("CNC", "OffsetFormatCutouts", iniTelteDex)
        INIGrooveType = INI.Lesen("CNC", "GrooveManufacture", iniTelteDex)
        INIGrooveTypeRouter = INI.Lesen("CNC", "MinRouterGroove", iniTelteDex)
        INIGrooveTypePocket = INI.Lesen("CNC", "MinPocketGroove", iniTelteDex)
        INIOffsetGroove = INI.Lesen("CNC", "OffsetGroove", iniTelteDex)
        INIOffsetRebate = INI.Lesen("CNC", "OffsetRebate", iniTelteDex)
        INITriggerDistGroove = INI.Lesen("CNC", "TriggerDistanceGroove", iniTelteDex)
        INIOffsetForDiameterSaw = INI.Lesen("CNC", "OffsetForDiameterSaw", iniTelteDex)
        INIExportLayout = INI.Lesen("CNC", "Export_layout", iniTelteDex)
        INIExportLayoutBottom = INI.Lesen("CNC", "Export_layout_Bottom", iniTelteDex)
        INIExportLayoutHDrill = INI.Lesen("CNC", "Export_layout_HDrill", iniTelteDex)
        INIExportLayoutBottomHDrill = INI.Lesen("CNC", "Export_layout_BottomHDrill", iniTelteDex)
        INIExportLayoutASaw = INI.Lesen("CNC", "Export_layout_ASaw", iniTelteDex)
        INISortMaterial = INI.Lesen("CNC", "SortMaterial", iniTelteDex)
        ININoSubDirectories = INI.Lesen("CNC", "NoSubDirectories", iniTelteDex)
        ININextNumber = INI.Lesen("CNC", "NextNumber", iniTelteDex)
        INIFormatCutoutsOnly = INI.Lesen("CNC", "FormatCutoutsOnly", iniTelteDex)
        INIRouterToolNo = INI.Lesen("CNC", "RouterToolNo", iniTelteDex)
        INIPocketToolNo = INI.Lesen("CNC", "PocketToolNo", iniTelteDex)
        INIRebateToolMill = INI.Lesen("CNC", "RebateToolMill", iniTelteDex)
        INIGrooveToolSaw = INI.Lesen("CNC", "GrooveToolSaw", iniTelteDex)
        INIGrooveToolMill = INI.Lesen("CNC", "GrooveToolMill", iniTelteDex)
        INIGrooveToolMillPocket = INI.Lesen("CNC", "GrooveToolMillPocket", iniTelteDex)
        INIUsePocketFromDiameter = INI.Lesen("CNC", "UsePocketFromDiameter", iniTelteDex)
        INIdrillDiameterOnCNC = INI.Lesen("CNC", "drillDiameterOnCNC", iniTelteDex)
        INIGrooveAddDepth = INI.Lesen("CNC", "GrooveAddDepth", iniTelteDex)
        INIGrooveAddWidth = INI.Lesen("CNC", "GrooveAddWidth", iniTelteDex)
        INIRebateFirst = INI.Lesen("CNC", "RebateFirst", iniTelteDex)
        INISawBeforeDrill = INI.Lesen("CNC", "SawBeforeDrill", iniTelteDex)
        ' This path is taken from the "Path" section, not from "CNC".
        INIHOPSPath = INI.Lesen("Path", "HOPS", iniTelteDex)

        ' überprüfen ob beide HorizontalDrills ausgewählt waren
        If INIHDrillInOwnFile.ToUpper = "TRUE" And INIHDrillInTop.ToUpper = "TRUE" Then INIHDrillInTop = "FALSE"

        ' With no parameter file only the settings-file values above change; batch lines, encoding
        ' and all parameter-file globals keep their previous values.
        If inDat = "" Then Exit Sub

        Dim i As Integer


        ' Clearing all ten batch lines keeps BATCH entries from a parameter file read earlier from
        ' leaking into this one when the new file omits them.
        For i = 0 To 9
            batLine(i) = ""
        Next

        startBottomRight = 0
        useEncoding = Encoding.Default

        'Skip der 1. Zeile, d.h. Parameter lesen

        Dim CNCParaFile As StreamReader
        Try
            CNCParaFile = New StreamReader(inDat, useEncoding)
        Catch ex As Exception
            ' The file cannot be opened, so the sub returns here, leaving batLine cleared,
            ' startBottomRight at 0 and useEncoding at the default, with no derived values
            ' computed.
            If startPelraToCustomer = False Then MessageBox.Show(New Form With {.TopMost = True}, ex.Message)
            Exit Sub
        End Try

        ' The first line is a header and is discarded without being matched against any key.
        Dim InZeile As String = Trim(CNCParaFile.ReadLine)  'Kopfzeile

        ' These defaults are set before the loop so that a missing key leaves a known value;
        ' paraMaxRebateLength uses -1 as the "not given" marker tested after the loop.
        sawThickness = "0"
        header2 = 0 'Kopfzeile2 für Defau-Dateien und ExportEx-Dateien ohne Drehen des Programmes
        startOnSide = 0
        startOnSideLY = -1
        paraMaxRebateLength = -1 ' oder "-1" denn bei mehreren Programmen kann nicht immer neu gelesen werden. Kein sinnvoller Eintrag? => Param lesen

        ' The end test runs before each read, so the "</Para>" line itself still passes through
        ' all key checks before the loop stops; anything after it is left for the layout scan
        ' below.
        Do Until CNCParaFile.EndOfStream = True Or InZeile = "</Para>"

            InZeile = Trim(CNCParaFile.ReadLine)
            ' Keys are matched by prefix and case-sensitively, and a later line with the same
            ' prefix overwrites an earlier one; when a line has no "=", InStr returns 0 and
            ' Mid(InZeile, 1) stores the whole line.
            If Left(InZeile, 3) = "Ext" Then ext3dc = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 10) = "EndParaStr" Then EndOfParaStr = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 14) = "EmptyStringOff" Then writeEmptyStringOff = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 10) = "DeleteFile" Then delete3dc = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 4) = "Sort" And Left(InZeile, 12) <> "SortDiameter" Then sort3dc = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 10) = "XDistLaser" Then xDistLaser = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 2) = "LR" Then LR3dc = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 8) = "WZGKORR0" Then wzgKorr(0) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 8) = "WZGKORR1" Then wzgKorr(1) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 8) = "WZGKORR2" Then wzgKorr(2) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 6) = "BATCH0" Then batLine(0) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 6) = "BATCH1" Then batLine(1) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 6) = "BATCH2" Then batLine(2) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 6) = "BATCH3" Then batLine(3) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 6) = "BATCH4" Then batLine(4) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 6) = "BATCH5" Then batLine(5) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 6) = "BATCH6" Then batLine(6) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 6) = "BATCH7" Then batLine(7) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 6) = "BATCH8" Then batLine(8) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 6) = "BATCH9" Then batLine(9) = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 7) = "YMirror" Then YMirror = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 7) = "XMirror" Then XMirror = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 5) = "LWork" Then LWork = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            ' This split runs on every line, using whatever LWork currently holds; "12/34" gives
            ' LWork1 = "12" and LWork2 = "34".
            If InStr(1, LWork, "/") > 0 Then LWork1 = Mid(LWork, 1, InStr(LWork, "/") - 1) : LWork2 = Mid(LWork, InStr(LWork, "/") + 1)
            If Left(InZeile, 5) = "RWork" Then RWork = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If InStr(1, RWork, "/") > 0 Then RWork1 = Mid(RWork, 1, InStr(RWork, "/") - 1) : RWork2 = Mid(RWork, InStr(RWork, "/") + 1)
            If Left(InZeile, 9) = "TDiameter" Then TDiameter = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 17) = "repetitionHoleOff" Then repetitionHoleOff = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            'mit 2 if will sonst einlesen bei SawThicknessU
            If Left(InZeile, 12) = "SawThickness" And Left(InZeile, 13) <> "SawThicknessU" Then sawThickness = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 13) = "SawThicknessU" Then sawThicknessU = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            ' Any line starting with "Offset" matches, and the value is kept as text and
            ' interpreted after the loop.
            If Left(InZeile, 6) = "Offset" Then panelOffset = Mid(InZeile, InStr(1, InZeile, "=") + 1)                   '1,..,10
            If Left(InZeile, 9) = "Translate" Then translateCNCName = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            ' Val reads only the leading number, so "ChangeDirection=1;x" gives 1 and a
            ' non-numeric value gives 0.
            If Left(InZeile, 15) = "ChangeDirection" Then changeDirection = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))
            If Left(InZeile, 7) = "LogFile" Then logFileCNC = Mid(InZeile, InStr(1, InZeile, "=") + 1) 'LogFile ODBC oder csv oder nicht drin => dann von prg.ini lesen
            If Left(InZeile, 4) = "ODBC" Then ODBCStr = Mid(InZeile, InStr(1, InZeile, "=") + 1) 'Connection-String
            ' This sets cncRotate180Always from the parameter file; INIRotate180 from the settings
            ' file stays untouched.
            If Left(InZeile, 9) = "Rotate180" Then cncRotate180Always = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 16) = "startBottomRight" Then startBottomRight = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 7) = "Header2" Then header2 = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            'muss so gemacht werden, da sonst Abfrage auch startOnSideLy anspricht!!!!!!!!!!!!
            If Left(InZeile, 11) = "startOnSide" And Left(InZeile, 13) <> "startOnSideLY" Then startOnSide = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 10) = "useHOPSDLL" Then useHOPSDLL = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))
            'muss mit und so gemacht werden, da sonst Abfrage auch MitrePositiv anspricht(mir ist nicht bekannt, wie es sonst geht!)
            If Left(InZeile, 5) = "Mitre" And Left(InZeile, 12) <> "MitrePositiv" Then mitreFirst = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))
            ' Unlike the other keys this one is compared in upper case, so any spelling of
            ' MitrePositiv matches.
            If Left(InZeile.ToUpper, 12) = "MITREPOSITIV" Then mitrePositiv = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))
            If Left(InZeile, 10) = "FormatLast" Then formatLast = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))
            If Left(InZeile, 10) = "CutOutLast" Then cutoutLast = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))
            If Left(InZeile, 21) = "RouterGrooveThickness" Then routerGrooveThickness = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 15) = "HorizontalFirst" Then hDrillFirst = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))
            If Left(InZeile, 12) = "SortDiameter" Then drillSortByDiameter = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))
            If Left(InZeile, 8) = "AllInOne" Then CNCAllInOne = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))
            If Left(InZeile, 19) = "HorizontalSeparated" Then hDrillSeparated = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))
            If Left(InZeile, 13) = "startOnSideLY" Then startOnSideLY = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))
            If Left(InZeile, 4) = "ASaw" Then useASaw = Mid(InZeile, InStr(1, InZeile, "=") + 1)
            If Left(InZeile, 6) = "EvoAlt" Then useEvoAlt = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))
            ' The parameter file itself keeps being read with the encoding chosen when it was
            ' opened; these switches only change useEncoding for code that reads it afterwards,
            ' and the last matching line wins.
            If Left(InZeile.ToUpper, 6) = "UTF8=1" Then useEncoding = Encoding.UTF8
            If Left(InZeile.ToUpper, 7) = "ASCII=1" Then useEncoding = Encoding.ASCII
            If Left(InZeile.ToUpper, 9) = "UNICODE=1" Then useEncoding = Encoding.Unicode
            If Left(InZeile.ToUpper, 15) = "MaxRebateLength".ToUpper Then paraMaxRebateLength = Val(Mid(InZeile, InStr(1, InZeile, "=") + 1))

            If Left(InZeile.ToUpper, 4) = "VAR#" Then
                ' For "VAR#12=Name/Value", Mid from position 5 gives "12=Name/Value" and Val reads
                ' 12, so varsName(12) = "Name" and varsWert(12) = "Value"; values with no or
                ' several "/" and indexes outside 1 to 99 are ignored.
                Dim i2 As Integer = Val(Mid(InZeile, 5))
                Dim problemStr() As String = Split(Mid(InZeile, InStr(1, InZeile, "=") + 1), "/")
                If problemStr.Length = 2 And i2 > 0 And i2 < 100 Then
                    varsName(i2) = problemStr(0)
                    varsWert(i2) = problemStr(1)
                End If
            End If

        Loop

        ' Still -1 means the parameter file had no MaxRebateLength line, so the settings-file
        ' value is used instead.
        If paraMaxRebateLength = -1 Then paraMaxRebateLength = INI.Lesen("CNC", "MaxRebateLength", iniTelteDex)
        ' The log settings are copied to partDisplay so that it uses the same log target and
        ' extension as this export.
        partDisplay.logFileCNC = logFileCNC
        partDisplay.ODBCStr = ODBCStr
        partDisplay.logFileExt = ext3dc

        formatPart = False
        ' Formatting is done on the CNC only when it is requested for the part and the part is not
        ' already formatted.
        If partCNCUse.partFormatOnCNCCNC = True And isFormatted = False Then formatPart = True

        premillEdge = False
        ' Premilling requires the setting and a panel that is either formatted here or already
        ' formatted.
        If UCase(INIPremillEdges) = "TRUE" And (formatPart = True Or isFormatted = True) Then premillEdge = True

        '-----------neu 18.9.2012 -------wenn nicht im Pfad angegeben und nicht formatiert ist, kein Vormillen-------
        premillEdgeMM = 0.0
        ' The premill amount is taken only when formatting happens on the CNC; an already
        ' formatted panel keeps premillEdge but with 0 mm.
        If premillEdge = True And formatPart = True Then premillEdgeMM = Val(INIKAMPremillMM)

        'CNC2NoEdges auf "False"
        INICNC2NoEdges = "False"
        CNC2NoEdgesWithPremillEdgeMM = False
        ' The setting is read again because INICNC2NoEdges was just forced to "False" above.
        If UCase(INI.Lesen("CNC", "CNC2NoEdges", iniTelteDex)) = "TRUE" Then

            INICNC2NoEdges = True

            '15.09.2020
            If premillEdge = True And premillEdgeMM > 0 Then
                ' With CNC2NoEdges set, premilling survives only if it is active and has a
                ' positive amount; otherwise both are cleared below.
                premillEdgeMM = premillEdgeMM
            Else
                premillEdge = False			'muss False sein, da sonst im Programm auf NoEdges angesprochen wird!!!
                premillEdgeMM = 0.0
            End If

        End If

        ' A parameter file without an Offset line leaves panelOffset unset, so "0" is used for the
        ' string comparisons below.
        If panelOffset Is Nothing Then panelOffset = "0"

        'besser alle Offset-Zuweisungen hier in diesem Modul machen!!!!!!!!
        If panelOffset = "2" And formatPart = False Then panelOffset = "0"

        ' These assignments give zero offsets, and the If/Else below sets both offsets again in
        ' every case.
        If panelOffset = "1" Then panelOffsetLength = 0.0 : panelOffsetWidth = 0.0
        If panelOffset = "10" Then panelOffsetLength = 0.0 : panelOffsetWidth = 0.0
        If panelOffset = "2" Then panelOffsetLength = 0.0 : panelOffsetWidth = 0.0 'bei INIAddLength der Abstand beider Längskanten!!!

        If panelOffset.ToUpper = "3S" Then
            ' Only "3S" gives a non-zero offset: an AddLength of "0,76" becomes "0.76" for Val,
            ' which gives 0.76, halved to 0.38.
            panelOffsetLength = Val(Replace(INIAddLength, ",", ".")) / 2
            'bei formatieren von Kanten wird INIAddLength/2 bereits gezählt => beim Maschinenbett andersrum!!!!!!!!!!!
            If formatPart = False Then panelOffsetLength = 0.0
            'logiX mit Offset: es wird hier gesteuert!!!
            panelOffsetWidth = 0.0 'bei INIAddWidth der Abstand beider Längskanten!!!   0,38 bzw. 0,78
        Else
            panelOffsetLength = 0.0
            panelOffsetWidth = 0.0
        End If

        ' Without an EndParaStr line the end marker falls back to "</" with length 2, and the
        ' length is kept so callers need not recompute it.
        If EndOfParaStr <> "" Then
            LenEndOfParaStr = Len(EndOfParaStr)
        Else
            EndOfParaStr = "</"
            LenEndOfParaStr = 2
        End If

        'lesen der möglichen Layout
        Dim keyLine As String

        ' The list is emptied first so that layouts from a previously read file do not remain.
        listLayout.Clear()

        Do While Not CNCParaFile.EndOfStream
            keyLine = Trim(CNCParaFile.ReadLine)
            ' Only opening tags are kept, in upper case: "<Top>" is added as "<TOP>", while
            ' "</Top>" or "<Top" are skipped.
            If Not keyLine.StartsWith("</") And keyLine.StartsWith("<") And keyLine.EndsWith(">") Then
                listLayout.Add(keyLine.ToUpper)
            End If
        Loop


        ' The reader is released once both the parameter block and the layout tags have been read.
        CNCParaFile.Dispose()
        CNCParaFile = Nothing


    End Sub


End Module
