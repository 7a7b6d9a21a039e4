' Reads the program's start arguments into the shared project fields and working folder, and loads
' the assembly catalogs that other code looks up. PelraToParameterLesen splits the process command
' line itself, while PelraToParameterLesenTXT takes an array that is already split. Both derive a
' working folder ending in \TCX and copy customer, order, commission and description into the
' ProjektX_Text and nameProjectX fields. readBGRMDrei settles the catalog folder, sets the INI
' paths, and then refills the module lists from several CSV files and Distanzleisten.ini.
' readKantenProfile builds m3KantenProfile from m3KantenINIsStr and m3ValmetraBeschlagINIsStr, so
' it gets current paths only after readBGRMDrei has run.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Labels
Imports devDept.Geometry
Imports System.IO
Imports System.Text


Partial Public Module PelraTo

    Private nameTypSystemhoehe As String = "Systemhöhe"
    Private nameTypNennlaenge As String = "Nennlänge"
    ''' <summary>
    ''' One entry per line of BGRObjektKetten.csv. readBGRMDrei creates a new list on each call.
    ''' </summary>
    Private dataWizzardList As List(Of BGRObjektKetten)
    Public dataDistanzleistenList As List(Of BGRDistanzleisten)
    ''' <summary>
    ''' These are scratch records. Each catalog loop fills one of them for every line and then adds
    ''' it to its list.
    ''' </summary>
    Private dataWizzard As BGRObjektKetten
    Private dataWizzardBed As BGRObjektBedingungen
    Private dataWizzardMatBed As BGRMatBedingungen
    Private dataWizzardMatDaten As BGRObjektMatDaten
    Private dataWizzardObjekte As BGRObjekte
    Private dataWizzardBearbeitung As BGRObjektBearbeitungen
    Private dataWizzardMatRef As BGRObjektMatReferenz

    ''' <summary>
    ''' readKantenProfile replaces this list only when the edge INI exists. Otherwise the list keeps
    ''' its earlier contents, which may be Nothing.
    ''' </summary>
    Public m3KantenProfile As List(Of m3KantenProfil)


#Region "kompletter Rahmen"

    ''' <summary>
    ''' The string parameters are passed by value, so they only act as fallbacks when an argument
    ''' slot is empty. All results go to shared fields, and ValmetraVerzIN and cmdstring1 are not
    ''' read.
    ''' </summary>
    Public Sub PelraToParameterLesen(ValmetraVerzIN As String, cmdKunde As String, cmdAuftrag As String, cmdKommission As String, cmdBeschreibung As String, cmdstring1 As String)
        Dim ValmetraVerz As String
        ' Turns the quoted raw command line into ;-separated fields. For example "C:\A" "Kunde"
        ' becomes "C:\A;Kunde" after the first replace and ;C:\A;Kunde; after the last, which
        ' splits to {"", "C:\A", "Kunde", ""}. Data therefore starts at index 1, because the
        ' leading quote leaves index 0 empty.
        Dim cmdArray As String() = Split(Replace(Replace(Replace(Command(), Chr(34) & Chr(32) & Chr(34), ";"), Chr(34) & Chr(34), ";"), Chr(34), ";"), ";")
        If cmdArray.Length >= 3 Then
            ' With more than 7 fields, the folder is in slot 2 and the data is in slots 3 to 6. An
            ' empty customer, commission or description slot keeps the fallback parameter, but the
            ' order is always taken.
            If cmdArray.Length > 7 Then
                ValmetraVerz = cmdArray(2)
                If cmdArray(3) <> "" Then cmdKunde = cmdArray(3)
                cmdAuftrag = cmdArray(4)
                If cmdArray(5) <> "" Then cmdKommission = cmdArray(5)
                If cmdArray(6) <> "" Then cmdBeschreibung = cmdArray(6)
            ElseIf cmdArray.Length > 4 Then
                ' With 5 to 7 fields, slots 1 to 5 are taken as they are, even when they are
                ' empty.
                ValmetraVerz = cmdArray(1)
                cmdKunde = cmdArray(2)
                cmdAuftrag = cmdArray(3)
                cmdKommission = cmdArray(4)
                cmdBeschreibung = cmdArray(5)
            ElseIf cmdArray.Length > 2 And cmdArray(2).Length = 9 And cmdArray(2).StartsWith("000") Then
                ProjektAnschrift_Text = cmdArray(2)
                nameProjectStr = ProjektAnschrift_Text
                Exit Sub
            Else : Exit Sub
            End If
            ' Rebuilds the folder from its backslash segments and stops before the first segment
            ' named TCX, in any case. For example D:\Proj\tcx\a.tc3d becomes D:\Proj.
            globalVars.ValmetraVerz = ValmetraVerz
            Dim ValmetraVerzarray As String() = Split(ValmetraVerz, "\")
            globalVars.ValmetraVerz = ValmetraVerzarray(0)
            For i As Integer = 1 To ValmetraVerzarray.Length - 1
                If ValmetraVerzarray(i).ToUpper = "TCX" Then
                    Exit For
                Else : globalVars.ValmetraVerz = globalVars.ValmetraVerz & "\" & ValmetraVerzarray(i)
                End If
            Next
            Dim allPath As String = UCase(Right(Trim(globalVars.ValmetraVerz), 5))
            ' A path ending in .tc3d names a file, so its last segment is cut off. D:\Proj\a.tc3d
            ' reversed is d3ct.a\jorP\:D, and its first piece d3ct.a has 6 characters. Mid from 8
            ' gives jorP\:D, which reverses back to D:\Proj. Any other path only loses one
            ' trailing backslash.
            If UCase(Right(Trim(globalVars.ValmetraVerz), 5)) <> ".TC3D" Then
                If Right(globalVars.ValmetraVerz, 1) = "\" Then
                    globalVars.ValmetraVerz = Mid(globalVars.ValmetraVerz, 1, Len(globalVars.ValmetraVerz) - 1)
                End If
            Else
                globalVars.ValmetraVerz = StrReverse(globalVars.ValmetraVerz)
                Dim pfadsep = Split(globalVars.ValmetraVerz, "\")
                If pfadsep.Length > 1 Then
                    globalVars.ValmetraVerz = Mid(globalVars.ValmetraVerz, Len(pfadsep(0)) + 2)
                End If

                globalVars.ValmetraVerz = StrReverse(globalVars.ValmetraVerz)
            End If
            ValmetraVerz = Trim(ValmetraVerz)
            If Right(Trim(ValmetraVerz), 1) = "\" Then
                ValmetraVerz = Trim(Mid(ValmetraVerz, 1, Len(ValmetraVerz) - 1))
            End If
            ' The cleaned folder gains \TCX when that subfolder already exists or was just
            ' created.
            Arbeitsverzeichnis_Text = globalVars.ValmetraVerz
            ProjektKunde_Text = cmdKunde
            ' If MkDir fails, the exception is swallowed and the working folder stays without
            ' \TCX. In PelraToParameterLesenTXT the same failure propagates to the caller.
            If IO.Directory.Exists(Arbeitsverzeichnis_Text & "\TCX") = False Then
                Try
                    MkDir(Arbeitsverzeichnis_Text & "\TCX")
                    Arbeitsverzeichnis_Text = Arbeitsverzeichnis_Text & "\TCX"

                Catch ex As Exception
                End Try
            Else
                Arbeitsverzeichnis_Text = Arbeitsverzeichnis_Text & "\TCX"
            End If
            ' An address already set, for example by the "000" case of an earlier call, is kept.
            ' cmdAuftrag only fills it when it is empty.
            If ProjektAnschrift_Text = "" Then ProjektAnschrift_Text = cmdAuftrag
            ProjektKommission_Text = cmdKommission
            ProjektInfos_Text = cmdBeschreibung
            ' Same field mapping as in PelraToParameterLesenTXT, so change both together.
            nameProjectCustomerStr = ProjektKunde_Text
            nameProjectInfoStr = ProjektKommission_Text
            nameProjectStr = ProjektAnschrift_Text
            ' pelratoOldTextbox23Text always mirrors the project name that was just set.
            pelratoOldTextbox23Text = nameProjectStr
            nameProjectCommissionStr = ProjektInfos_Text

        End If
    End Sub
    ''' <summary>
    ''' Like PelraToParameterLesen, but the argument array comes from the caller and working folder
    ''' quotes are removed.
    ''' </summary>
    Public Sub PelraToParameterLesenTXT(ValmetraVerz As String, cmdKunde As String, cmdAuftrag As String, cmdKommission As String, cmdBeschreibung As String, cmdstring1 As String, cmdArray As String())
        ' When ShowArgs is 1 in the program INI, the same diagnostic box appears three times:
        ' before parsing, after the ProjektX fields are set, and after the name fields are copied.
        If INI.Lesen("PelraTo", "ShowArgs", iniTelteDex) = "1" Then MsgBox(ProjektAnschrift_Text & " / " & cmdAuftrag & " / " & nameProjectStr)
        Dim cmdVerz As String
        ' More than 7 fields uses the same layout as PelraToParameterLesen. With 6 or 7 fields, an
        ' empty slot falls back to the current shared field instead of the parameter. With fewer
        ' than 6 fields, nothing changes.
        If cmdArray.Length > 7 Then
            cmdVerz = cmdArray(2)
            If cmdArray(3) <> "" Then cmdKunde = cmdArray(3)
            cmdAuftrag = cmdArray(4)
            If cmdArray(5) <> "" Then cmdKommission = cmdArray(5)
            If cmdArray(6) <> "" Then cmdBeschreibung = cmdArray(6)
        ElseIf cmdArray.Length > 5 Then
            cmdVerz = cmdArray(1)
            If cmdArray(2) <> "" Then
                cmdKunde = cmdArray(2)
            Else : cmdKunde = ProjektKunde_Text
            End If
            If cmdArray(3) <> "" Then
                cmdAuftrag = cmdArray(3)
            Else : cmdAuftrag = ProjektAnschrift_Text
            End If
            If cmdArray(4) <> "" Then
                cmdKommission = cmdArray(4)
            Else : cmdKommission = ProjektKommission_Text
            End If
            If cmdArray(5) <> "" Then
                cmdBeschreibung = cmdArray(5)
            Else : cmdBeschreibung = ProjektInfos_Text
            End If
        Else : Exit Sub
        End If
        ' Unlike PelraToParameterLesen, no TCX segment is cut here, so a folder already ending in
        ' TCX gains a second \TCX.
        ValmetraVerz = cmdVerz


        Dim allPath As String = UCase(Right(Trim(ValmetraVerz), 5))
        ' Same file-path stripping as above: a .tc3d path is reduced to its folder, and any other
        ' path loses one trailing backslash.
        If UCase(Right(Trim(ValmetraVerz), 5)) <> ".TC3D" Then
            If Right(ValmetraVerz, 1) = "\" Then
                ValmetraVerz = Mid(ValmetraVerz, 1, Len(ValmetraVerz) - 1)
            End If
        Else
            ValmetraVerz = StrReverse(ValmetraVerz)
            Dim pfadsep = Split(ValmetraVerz, "\")
            If pfadsep.Length > 1 Then
                ValmetraVerz = Mid(ValmetraVerz, Len(pfadsep(0)) + 2)
            End If

            ValmetraVerz = StrReverse(ValmetraVerz)
        End If
        ' cmdVerz keeps the full path, including any file name, for the file check below.
        cmdVerz = Trim(cmdVerz)
        If Right(Trim(cmdVerz), 1) = "\" Then
            cmdVerz = Trim(Mid(cmdVerz, 1, Len(cmdVerz) - 1))
        End If
        ' Quotes left in the argument are removed before the folder is used.
        Arbeitsverzeichnis_Text = Replace(Trim(ValmetraVerz), Chr(34), "")
        ProjektKunde_Text = cmdKunde
        If IO.Directory.Exists(Arbeitsverzeichnis_Text & "\TCX") = False Then
            MkDir(Arbeitsverzeichnis_Text & "\TCX")
            Arbeitsverzeichnis_Text = Arbeitsverzeichnis_Text & "\TCX"
        Else
            Arbeitsverzeichnis_Text = Arbeitsverzeichnis_Text & "\TCX"
        End If
        ' Unlike PelraToParameterLesen, the address is always overwritten with the order value.
        ProjektAnschrift_Text = cmdAuftrag
        ProjektKommission_Text = cmdKommission
        ProjektInfos_Text = cmdBeschreibung
        ' If the argument names an existing .tc3d file, that file becomes args(1) and the
        ' changed-file name. Otherwise the name is built from the order, so folder D:\P with order
        ' 123 gives D:\P\TCX\123.tc3D.
        If File.Exists(cmdVerz) And UCase(Right(Trim(cmdVerz), 5)) = ".TC3D" Then
            args(1) = Trim(cmdVerz)
            fileChangedName = args(1)
        ElseIf Directory.Exists(Arbeitsverzeichnis_Text) Then
            fileChangedName = Arbeitsverzeichnis_Text & "\" & cmdAuftrag & ".tc3D"
        End If

        If INI.Lesen("PelraTo", "ShowArgs", iniTelteDex) = "1" Then MsgBox(ProjektAnschrift_Text & " / " & cmdAuftrag & " / " & nameProjectStr)

        nameProjectCustomerStr = ProjektKunde_Text
        nameProjectInfoStr = ProjektKommission_Text
        nameProjectStr = ProjektAnschrift_Text
        pelratoOldTextbox23Text = nameProjectStr
        nameProjectCommissionStr = ProjektInfos_Text
        If INI.Lesen("PelraTo", "ShowArgs", iniTelteDex) = "1" Then MsgBox(ProjektAnschrift_Text & " / " & cmdAuftrag & " / " & nameProjectStr)

    End Sub
    ''' <summary>
    ''' Reads the [KANTENDEF] section of the edge INI. Each line with at least four ;-separated
    ''' fields becomes one profile, numbered in order of acceptance from 0.
    ''' </summary>
    Public Sub readKantenProfile()
        Dim path = m3KantenINIsStr
        If IO.File.Exists(path) Then
            Dim line As String = ""
            Dim fs As FileStream = New FileStream(path, FileMode.Open, FileAccess.Read)
            Dim sr As StreamReader = New StreamReader(path, System.Text.Encoding.Default)
            Dim kanten0defString As String()
            m3KantenProfile = New List(Of m3KantenProfil)
            Dim kantenDefArray As String()
            Dim isFound As Boolean = False
            Dim kantenCounter As Integer = 0
            ' The loop condition tests the line read in the previous pass. The [MATERIAL] line
            ' itself is therefore still processed, and the loop ends right after it.
            While (Not sr.EndOfStream) And (line.ToUpper <> "[MATERIAL]")
                line = Trim(sr.ReadLine())
                kanten0defString = Split(line, ";")
                ' Split returns at least one element even for an empty line, so kantenDefArray is
                ' set on every pass.
                If kanten0defString.Length > 0 Then
                    kantenDefArray = Split(kanten0defString(0), "=")
                End If
                ' The section header only switches collection on. Lines before it are read but
                ' ignored.
                If line.ToUpper = "[KANTENDEF]" Then
                    isFound = True
                ElseIf isFound And kanten0defString.Length > 3 Then
                    Dim kante As New m3KantenProfil
                    kante.ID = kantenCounter
                    ' Field 0 has the form partlistName=name. For "K1=Abs;Kante lang;top;bot",
                    ' NamePartlist is K1, Name is Abs and Namelong is "Kante lang". Without "=",
                    ' both names are left empty.
                    If kantenDefArray.Length > 1 Then
                        kante.NamePartlist = kantenDefArray(0)
                        kante.Name = kantenDefArray(1)
                    Else
                        kante.Name = ""
                        kante.NamePartlist = ""
                    End If
                    kante.Namelong = kanten0defString(1)
                    ' Fields 2 and 3 are base names of PNG files in the PelraTo\Grafik folder
                    ' under the start folder. An image is loaded only when its name is not empty
                    ' and the file exists.
                    If IO.File.Exists(Application.StartupPath & "\PelraTo\Grafik\" & kanten0defString(2) & ".png") And kanten0defString(2) <> "" Then
                        kante.profilImageOben = Image.FromFile(Application.StartupPath & "\PelraTo\Grafik\" & kanten0defString(2) & ".png")
                    End If
                    If IO.File.Exists(Application.StartupPath & "\PelraTo\Grafik\" & kanten0defString(3) & ".png") And kanten0defString(3) <> "" Then
                        kante.profilImageUnten = Image.FromFile(Application.StartupPath & "\PelraTo\Grafik\" & kanten0defString(3) & ".png")
                    End If
                    ' The offset comes from the OFFSETAP section and is keyed by the short name.
                    ' Val turns a missing or non-numeric entry into 0.
                    kante.APZ = Val(INI.Lesen("OFFSETAP", kante.Name, m3KantenINIsStr))

                    ' The fitting code is the first ;-field of the Beschlag entry, keyed by the
                    ' long name.
                    Dim valmetraBeschlag As String() = Split(INI.Lesen("Beschlag", kante.Namelong, m3ValmetraBeschlagINIsStr), ";")
                    If valmetraBeschlag.Length > 0 Then
                        kante.KZZ = valmetraBeschlag(0)
                    Else : kante.KZZ = ""
                    End If
                    kantenCounter += 1
                    m3KantenProfile.Add(kante)
                ElseIf isFound And line.StartsWith("[") Then
                    isFound = False
                End If
            End While
            sr.Dispose()
            fs.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Fills every catalog list used by the assembly wizard and sets the INI paths that
    ''' readKantenProfile and other readers use.
    ''' </summary>
    Public Sub readBGRMDrei()
        ' A catalog path containing "Repositories" is replaced by fixed install folders for
        ' assemblies and textures.
        If m3BaugruppenPfad.Contains("Repositories") Then
            m3BaugruppenPfad = "C:\Software\TelteDex20XX\Pelrato\Baugruppen"
            m3BaugruppenTexturPfad = "C:\Software\TelteDex20XX\Pelrato\BaugruppenTexturen"

        End If
        ' The texture folder from the INI always gets a trailing backslash, and doubled
        ' backslashes are collapsed. D:\Tex\ becomes D:\Tex\\ and then D:\Tex\.
        If INI.Lesen("PelraTo", "TexturBaugruppen", iniTelteDex) <> "" Then m3BaugruppenTexturPfad = Replace(INI.Lesen("PelraTo", "TexturBaugruppen", iniTelteDex) & "\", "\\", "\")
        m3ValmetraBeschlagINIsStr = m3BaugruppenPfad & "\ValmetraBeschlag.ini"
        m3KantenINIsStr = m3BaugruppenPfad & "\Kanten.ini"
        m3HilfeINIsStr = m3BaugruppenPfad & "\Hilfe.ini"
        m3SchukapINIsStr = m3BaugruppenPfad & "\Schukap.ini"

        Dim Flaeche As String = m3BaugruppenPfad
        Dim pathObjektKette As String = m3BaugruppenPfad & "\BGRObjektKetten.csv"
        Dim pathObjektBedingung As String = m3BaugruppenPfad & "\BGRObjektBedingungen.csv"
        Dim pathObjektReferenzen As String = m3BaugruppenPfad & "\BGRObjektMatReferenzen.csv"
        Dim pathObjektDaten As String = m3BaugruppenPfad & "\BGRObjektMatDaten.csv"
        Dim pathObjektMatBedingungen As String = m3BaugruppenPfad & "\BGRMaterialBedingungen.csv"
        Dim pathObjektMatBearbeitungen As String = m3BaugruppenPfad & "\BGRMaterialBearbeitungen.csv"
        Dim pathObjekts As String = m3BaugruppenPfad & "\BGRObjekte.csv"

        Dim katalogString As String()
        ' Only the chain file is checked for existence. Each later file is opened without a check,
        ' so a missing one throws out of the Try. Lists already created keep what was read up to
        ' that point.
        If IO.File.Exists(pathObjektKette) Then
            Dim fs As FileStream = New FileStream(pathObjektKette, FileMode.Open, FileAccess.Read)
            Dim sr As StreamReader = New StreamReader(pathObjektKette, System.Text.Encoding.Default)
            Try
            dataWizzardList = New List(Of BGRObjektKetten)
            While Not sr.EndOfStream
                ' Chain lines are split only on ";", with no quote handling. Every line needs at
                ' least 9 fields, or the indexing throws.
                katalogString = Split(Trim(sr.ReadLine()), ";")

                dataWizzard.StartNode = katalogString(0)
                dataWizzard.NodeID = Val(katalogString(1))
                dataWizzard.Hauptgruppe = katalogString(2)
                dataWizzard.RefTop = Val(katalogString(3))
                dataWizzard.RefBottom = Val(katalogString(4))
                dataWizzard.RefObjektTyp = katalogString(5)
                dataWizzard.RefObjektWert = katalogString(6)
                dataWizzard.IsDefaultWert = katalogString(7)
                dataWizzard.WertAbfragen = katalogString(8)
                dataWizzardList.Add(dataWizzard)
            End While
            sr.Dispose()
            fs.Dispose()
            fs = New FileStream(pathObjektBedingung, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(pathObjektBedingung, System.Text.Encoding.Default)
            dataWizzardBedList = New List(Of BGRObjektBedingungen)
            While Not sr.EndOfStream
                katalogString = Split(Trim(sr.ReadLine()), ";")
                dataWizzardBed.NodeID = Val(katalogString(0))
                dataWizzardBed.ObjektID = Val(katalogString(1))
                dataWizzardBed.Bedingung = katalogString(2)
                ' When the optional column is absent, Untergruppe is reset to its default value.
                If katalogString.Length > 3 Then
                    dataWizzardBed.Untergruppe = Val(katalogString(3))
                Else
                    dataWizzardBed.Untergruppe = Nothing
                End If
                dataWizzardBedList.Add(dataWizzardBed)
            End While
            sr.Dispose()
            fs.Dispose()

            'NEU
            fs = New FileStream(pathObjektMatBedingungen, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(pathObjektMatBedingungen, System.Text.Encoding.Default)
            dataWizzardMatBedList = New List(Of BGRMatBedingungen)
            While Not sr.EndOfStream
                ' From here on, "," between quotes becomes ";" and the remaining quotes are
                ' dropped. For example "1","2","x" becomes 1;2;x, so quoted comma files and plain
                ' ;-files parse the same way.
                katalogString = Split(Replace(Replace(Trim(sr.ReadLine()), Chr(34) & "," & Chr(34), ";"), Chr(34), ""), ";")
                dataWizzardMatBed.NodeID = Val(katalogString(0))
                dataWizzardMatBed.ObjektID = Val(katalogString(1))
                dataWizzardMatBed.Bedingung = katalogString(2)
                If katalogString.Length > 3 Then
                    dataWizzardMatBed.Untergruppe = Val(katalogString(3))
                Else
                    dataWizzardMatBed.Untergruppe = Nothing
                End If
                dataWizzardMatBedList.Add(dataWizzardMatBed)
            End While
            sr.Dispose()
            fs.Dispose()


            fs = New FileStream(pathObjektReferenzen, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(pathObjektReferenzen, System.Text.Encoding.Default)
            dataWizzardMatRefList = New List(Of BGRObjektMatReferenz)
            While Not sr.EndOfStream
                ' objektAnzahl and objektID are assigned as text, and only the optional sixth
                ' field goes through Val.
                katalogString = Split(Replace(Replace(Trim(sr.ReadLine()), Chr(34) & "," & Chr(34), ";"), Chr(34), ""), ";")
                dataWizzardMatRef.objektGruppe = katalogString(0)
                dataWizzardMatRef.objektAnzahl = katalogString(1)
                dataWizzardMatRef.objektName = katalogString(2)
                dataWizzardMatRef.objektID = katalogString(3)
                dataWizzardMatRef.objektTyp = katalogString(4)
                If katalogString.Length > 5 Then
                    dataWizzardMatRef.Untergruppe = Val(katalogString(5))
                Else
                    dataWizzardMatRef.Untergruppe = Nothing
                End If
                dataWizzardMatRefList.Add(dataWizzardMatRef)
            End While
            sr.Dispose()
            fs.Dispose()

            fs = New FileStream(pathObjektDaten, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(pathObjektDaten, System.Text.Encoding.Default)
            dataWizzardMatDatenList = New List(Of BGRObjektMatDaten)
            While Not sr.EndOfStream
                katalogString = Split(Replace(Replace(Trim(sr.ReadLine()), Chr(34) & "," & Chr(34), ";"), Chr(34), ""), ";")
                ' Columns are read out of order up to index 21, so every line of this file needs
                ' at least 22 fields.
                dataWizzardMatDaten.matID = katalogString(15)
                dataWizzardMatDaten.matName = katalogString(2)
                dataWizzardMatDaten.matPreis = katalogString(5)
                dataWizzardMatDaten.matText = katalogString(3)
                dataWizzardMatDaten.matTextur = katalogString(10)
                dataWizzardMatDaten.matPosX = katalogString(19)
                dataWizzardMatDaten.matPosY = katalogString(20)
                dataWizzardMatDaten.matPosZ = katalogString(21)
                dataWizzardMatDaten.matLX = katalogString(16)
                dataWizzardMatDaten.matLY = katalogString(17)
                dataWizzardMatDaten.matLZ = katalogString(18)

                dataWizzardMatDatenList.Add(dataWizzardMatDaten)
            End While
            sr.Dispose()
            fs.Dispose()

            fs = New FileStream(pathObjektMatBearbeitungen, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(pathObjektMatBearbeitungen, System.Text.Encoding.Default)
            dataWizzardBearbeitungenList = New List(Of BGRObjektBearbeitungen)
            While Not sr.EndOfStream
                katalogString = Split(Replace(Replace(Trim(sr.ReadLine()), Chr(34) & "," & Chr(34), ";"), Chr(34), ""), ";")
                ' Sixteen fields are required: short sign, group, ten variables, then machining,
                ' condition, object ID and texture.
                dataWizzardBearbeitung.Kurzzeichen = katalogString(0)
                dataWizzardBearbeitung.Gruppe = katalogString(1)
                dataWizzardBearbeitung.Var1 = katalogString(2)
                dataWizzardBearbeitung.Var2 = katalogString(3)
                dataWizzardBearbeitung.Var3 = katalogString(4)
                dataWizzardBearbeitung.Var4 = katalogString(5)
                dataWizzardBearbeitung.Var5 = katalogString(6)
                dataWizzardBearbeitung.Var6 = katalogString(7)
                dataWizzardBearbeitung.Var7 = katalogString(8)
                dataWizzardBearbeitung.Var8 = katalogString(9)
                dataWizzardBearbeitung.Var9 = katalogString(10)
                dataWizzardBearbeitung.Var10 = katalogString(11)
                dataWizzardBearbeitung.Bearbeitung = katalogString(12)
                dataWizzardBearbeitung.Bedingung = katalogString(13)
                dataWizzardBearbeitung.ObjektID = katalogString(14)
                dataWizzardBearbeitung.Textur = katalogString(15)

                dataWizzardBearbeitungenList.Add(dataWizzardBearbeitung)
            End While
            sr.Dispose()
            fs.Dispose()
            fs = New FileStream(pathObjekts, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(pathObjekts, System.Text.Encoding.Default)
            dataWizzardObjekteList = New List(Of BGRObjekte)
            While Not sr.EndOfStream
                katalogString = Split(Replace(Replace(Trim(sr.ReadLine()), Chr(34) & "," & Chr(34), ";"), Chr(34), ""), ";")
                ' Each object line needs at least six fields.
                dataWizzardObjekte.matID = katalogString(0)
                dataWizzardObjekte.matHauptgruppe = katalogString(1)
                dataWizzardObjekte.matTyp = katalogString(2)
                dataWizzardObjekte.matText = katalogString(3)
                dataWizzardObjekte.matFormel = katalogString(4)
                dataWizzardObjekte.matPreis = katalogString(5)

                dataWizzardObjekteList.Add(dataWizzardObjekte)
            End While
            sr.Dispose()
            fs.Dispose()

            'Distanzleisten
            Dim path = m3BaugruppenPfad & "\Distanzleisten.ini"
            dataDistanzleistenList = New List(Of BGRDistanzleisten)
            ' This file is read as UTF-8, while the CSV files above use the system default
            ' encoding. Lines with fewer than two fields are skipped.
            Dim srd As New StreamReader(path, System.Text.Encoding.UTF8)

            While Not srd.EndOfStream
                Dim lineentry As String() = Split(Trim(srd.ReadLine()), ";")
                If lineentry.Length > 1 Then
                    Dim newLine As New BGRDistanzleisten
                    newLine.distName = lineentry(0)
                    newLine.distTextur = lineentry(1)

                    dataDistanzleistenList.Add(newLine)


                End If

            End While

            srd.Dispose()
            srd = Nothing
            Finally
                ' Runs on success and on failure, so the reader and stream that are open when an
                ' exception occurs are released before it propagates.
                sr.Dispose()
                fs.Dispose()
            End Try
        End If

    End Sub

#End Region

End Module
