' Moves cabinet-part data between the program and an ODBC database, and builds the panel and edge
' lists from that database or from .hhm material files. One connection, command and reader are
' kept in module fields and shared by every method. Each public database method first calls
' openHHPDE. It then runs statements through sendSQL or sendSQLParams, which leave the command in
' oODBCCommand, and reads results with oODBCCommand.ExecuteReader. It ends with closeHHPDE. The
' importers add entries to cabPanelList or cabEdgeList and copy decor images into the HHPDE folder
' under texturePathName, storing the relative path on the entry.
Imports System.Data.Odbc
Imports System.IO
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq
Imports devDept.Eyeshot.Document
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot


''' <summary>
''' Module members are shared, so all callers use one connection, one command and one reader at a
''' time, and each open replaces the previous connection object.
''' </summary>
Module exportHHPDE

    ''' <summary>
    ''' Default connection string. openHHPDE replaces it with the INI [HHPDE] Connection entry when
    ''' that entry is set, or writes it to the INI when the entry is empty.
    ''' </summary>
    Dim sConnString As String = "Driver={PostgreSQL ODBC Driver(ANSI)};Server=localhost;PORT=5432;Database=HHPDE;UID=root;PWD=<password>"
    Dim oODBCConnection As OdbcConnection
    Dim oODBCCommand As OdbcCommand
    Dim oODBCReader As OdbcDataReader
    ''' <summary>
    ''' Fallback machine name, restored by initHHPDEVars when neither INI key holds a value.
    ''' </summary>
    Dim HHPDEMaschine As String = "default"
    Dim HHPDEUser As String = ""


    Dim lastIDJob As Integer

    ''' <summary>
    ''' Second command and reader, used only for the materialformats lookup while oODBCReader is
    ''' still reading materialoptions rows.
    ''' </summary>
    Dim oODBCCommand1 As OdbcCommand
    Dim oODBCReader1 As OdbcDataReader


    ''' <summary>
    ''' The new string lasts only until the next openHHPDE, which overwrites it whenever the INI
    ''' Connection entry is non-empty.
    ''' </summary>
    Public Sub changeSConnString(newStr As String)
        sConnString = newStr

    End Sub

    ''' <summary>
    ''' The key "Machine" is read first and "Maschine" only when it is empty; "default" is used if
    ''' both are empty, so HHPDEMaschine is never empty after this call.
    ''' </summary>
    Public Sub initHHPDEVars()
        HHPDEUser = INI.Lesen("HHPDE", "User", iniTelteDex)
        HHPDEMaschine = INI.Lesen("HHPDE", "Machine", iniTelteDex)

        If HHPDEMaschine = "" Then
            HHPDEMaschine = INI.Lesen("HHPDE", "Maschine", iniTelteDex)
        End If

        If HHPDEMaschine = "" Then
            HHPDEMaschine = "default"
        End If
    End Sub

    ''' <summary>
    ''' Masks the value of a PWD or Password key before logging, ignoring case and keeping the key's
    ''' spelling through $1. For example, "UID=a;pwd=xyz;Server=b" becomes "UID=a;pwd=***;Server=b".
    ''' Nothing is passed back unchanged.
    ''' </summary>
    Private Function hideConnPassword(connStr As String) As String
        If connStr Is Nothing Then Return connStr
        Return Regex.Replace(connStr, "(PWD|Password)=[^;]*", "$1=***", RegexOptions.IgnoreCase)
    End Function

    Public Sub openHHPDE()
        Dim connStr As String
        connStr = INI.Lesen("HHPDE", "Connection", iniTelteDex)
        ' An empty INI entry is seeded with the current string, so a later run reads it from the
        ' INI; a non-empty entry always wins over the field.
        If connStr = "" Then
            INI.Schreiben("HHPDE", "Connection", sConnString, iniTelteDex)
        Else
            If sConnString <> connStr Then
                sConnString = connStr
            End If
        End If

        TelteDex2017.writeLogFile("sConnString : " & hideConnPassword(sConnString))

        Dim strTemp As String
        ' Values "0" to "5" choose a protocol for ServicePointManager, a process-wide setting. Any
        ' other value, including an empty entry, leaves the current setting in place.
        strTemp = INI.Lesen("HHPDE", "secProtocolType", iniTelteDex)

        If strTemp = "0" Then
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.SystemDefault

        ElseIf strTemp = "1" Then
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls11

        ElseIf strTemp = "2" Then
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

        ElseIf strTemp = "3" Then
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls13

        ElseIf strTemp = "4" Then
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls

        ElseIf strTemp = "5" Then
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Ssl3

        End If

        ' A failure is logged and shown but not rethrown, and oODBCConnection then holds an
        ' unopened connection, so callers must test its State before using it.
        Try
            oODBCConnection = New OdbcConnection(sConnString)
            oODBCConnection.Open()
            TelteDex2017.writeLogFile("open : " & hideConnPassword(sConnString))
        Catch ex As Exception
            TelteDex2017.writeLogFile("open : Error" & ex.Message)
            TelteDex2017.showMsgTelteDex("Cannot open connection!" & vbCrLf & ex.Message, "!!!", True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the statement once as a non-query and leaves it in oODBCCommand. Callers that pass a
    ''' SELECT run it again with ExecuteReader to get rows. Errors are shown together with the SQL
    ''' text and are swallowed.
    ''' </summary>
    Public Sub sendSQL(sqlStr As String)
        Try
            oODBCCommand = New OdbcCommand(sqlStr, oODBCConnection)
            oODBCCommand.ExecuteNonQuery()
        Catch ex As Exception
            TelteDex2017.showMsgTelteDex("Cannot execute SQL!" & vbCrLf & ex.Message & vbCrLf & vbCrLf & sqlStr, "!!!", True)
        End Try
    End Sub

    ''' <summary>
    ''' ODBC binds parameters by position, so the arguments must appear in the same order as the "?"
    ''' markers. Nothing is bound as an empty string. As in sendSQL, the command is kept in
    ''' oODBCCommand for a later ExecuteReader.
    ''' </summary>
    Private Sub sendSQLParams(sqlStr As String, ParamArray sqlParams() As Object)
        Try
            oODBCCommand = New OdbcCommand(sqlStr, oODBCConnection)
            For Each sqlParam As Object In sqlParams
                oODBCCommand.Parameters.AddWithValue("?", If(sqlParam, ""))
            Next
            oODBCCommand.ExecuteNonQuery()
        Catch ex As Exception
            TelteDex2017.showMsgTelteDex("Cannot execute SQL!" & vbCrLf & ex.Message & vbCrLf & vbCrLf & sqlStr, "!!!", True)
        End Try
    End Sub

    ''' <summary>
    ''' Only closes the connection; the readers are not closed here.
    ''' </summary>
    Public Sub closeHHPDE()
        oODBCConnection.Close()
    End Sub

    ''' <summary>
    ''' Makes sure a job row with number jobID exists. Matching rows are counted, and a new row with
    ''' priority 0 is inserted only when the count is zero, so duplicates already in the table are
    ''' left alone.
    ''' </summary>
    Public Sub checkCreateJob(jobID As String)

        openHHPDE()

        sendSQLParams("Select * From job where strNumber=?", jobID)
        oODBCReader = (oODBCCommand.ExecuteReader())

        Dim myCount As Integer = 0
        Do While oODBCReader.Read

            myCount += 1
        Loop

        If myCount = 0 Then
            sendSQLParams("Insert into job (strNUMBER, nPRIORITY) Values (?," & 0 & ")", jobID)
        End If

        closeHHPDE()

    End Sub

    ''' <summary>
    ''' Adds one jobdetail row that joins a job to a part and carries the optimisation numbers taken
    ''' from the part's list entry.
    ''' </summary>
    Public Sub writeHHPDEJobDetail(jobID As String, partCNC As cabParts)
        openHHPDE()
        ' Sorting by idpart as an integer, highest first, makes the first row hold the highest id.
        ' The loop stops once a non-zero id is read, and an empty table leaves 0.
        sendSQL("Select * from parts order by cast(idpart as int) desc")
        oODBCReader = (oODBCCommand.ExecuteReader())
        Dim returnIDpart As Long = 0
        Do While oODBCReader.Read And returnIDpart = 0
            returnIDpart = Val(oODBCReader("idpart"))
        Loop

        sendSQLParams("Select * from job where strNumber=? order by cast(idjob as int) desc", jobID)
        oODBCReader = (oODBCCommand.ExecuteReader())

        Dim returnIDJob As Long = 0
        Do While oODBCReader.Read And returnIDJob = 0
            returnIDJob = Val(oODBCReader("idjob"))
        Loop

        ' Element 36 must contain an underscore, because arrComment(1) is read unguarded. With
        ' "3_12", nOPTI_PARTID is 12 and strOPTI_PARTNR is 12 + 10000 * 3 = 30012.
        Dim arrComment() As String = Split(partCNC.partListArray(36), "_")

        ' The detail row links to the highest part id present at the moment of the call and to
        ' the job with the number jobID.
        sendSQLParams("Insert into jobdetail (idJob, idPart, nAMOUNT_TODO, nOPTI_PARTID, strOPTI_PARTNR, strOPTI_POSNR, nOPTI_PARTSTATUS) Values (" & returnIDJob & "," & returnIDpart & "," & 1 & "," & valFromString(arrComment(1)) & "," & (valFromString(arrComment(1)) + 10000 * valFromString(arrComment(0))).ToString & ",?," & 4 & ")", partCNC.partListArray(31))

        closeHHPDE()
    End Sub

    ''' <summary>
    ''' Inserts a new parts row whose number is one above the highest strNUMBER cast to an integer.
    ''' With a highest value of 41 the new part gets 42, and with an empty table it gets 1.
    ''' </summary>
    Public Sub writeHHPDEPart(partCNC As cabParts)
        openHHPDE()
        sendSQL("Select * from parts order by cast(strNUMBER as int) desc")
        oODBCReader = (oODBCCommand.ExecuteReader())
        Dim lastNum As Long = 0
        Do While oODBCReader.Read And lastNum = 0
            lastNum = Val(oODBCReader("strNUMBER"))
        Loop

        Dim tProg1 As String
        Dim tProg2 As String
        Dim tProg3 As String
        Dim tGraph1 As String
        Dim tGraph2 As String
        Dim tGraph3 As String
        ' Elements 32 to 34 of the part list supply the three NC program columns; other elements
        ' used here are 5 for material, 2 to 4 and 46 to 47 for sizes, and 18 to 19 for coatings.
        tProg1 = partCNC.partListArray(32)
        tProg2 = partCNC.partListArray(33)
        tProg3 = partCNC.partListArray(34)
        ' These hold the SQL text '' and are pasted straight into the statement, so the three
        ' graphic columns get empty strings rather than parameters.
        tGraph1 = "''"
        tGraph2 = "''"
        tGraph3 = "''"
        Dim strMat As String = partCNC.partListArray(5)
        Dim pLength As Double = valFromString(partCNC.partListArray(2))
        Dim pWidth As Double = valFromString(partCNC.partListArray(3))
        Dim pHeight As Double = valFromString(partCNC.partListArray(4))
        Dim pRawLength As Double = valFromString(partCNC.partListArray(46))
        Dim pRawWidth As Double = valFromString(partCNC.partListArray(47))
        Dim coatM_O As String = ""
        Dim coatM_I As String = ""
        coatM_O = partCNC.partListArray(18)
        coatM_I = partCNC.partListArray(19)

        ' The eleven "?" markers match the eleven arguments in order: three programs, material,
        ' five sizes, then outside and inside coating.
        sendSQLParams("Insert into parts (strNUMBER, strNCPROGRAM1, strNCPROGRAM2, strNCPROGRAM3, strNCGRAPHIC1, strNCGRAPHIC2, strNCGRAPHIC3, strMAT, nLENGTH, nWIDTH, nHEIGHT, nRAWLENGTH, nRAWWIDTH, strCOATINGMAT_OUTSIDE, strCOATINGMAT_INSIDE) Values (" & lastNum + 1 & ",?,?,?," & tGraph1 & "," & tGraph2 & "," & tGraph3 & ",?,?,?,?,?,?,?,?)", tProg1, tProg2, tProg3, strMat, pLength, pWidth, pHeight, pRawLength, pRawWidth, coatM_O, coatM_I)

        closeHHPDE()
    End Sub

    ''' <summary>
    ''' Builds panels from the materialoptions table, one per material name not yet in cabPanelList.
    ''' Its decor image is copied into the HHPDE folder and its raw size comes from materialformats.
    ''' </summary>
    Public Sub importHHPDEPanels()
        TelteDex2017.writeLogFile("HHPDE start")
        ' The texture copies below write into this folder, so it has to exist first.
        If Not Directory.Exists(texturePathName & "\HHPDE") Then
            MkDir(texturePathName & "\HHPDE")
        End If

        TelteDex2017.writeLogFile("HHPDE open")
        openHHPDE()
        TelteDex2017.writeLogFile("HHPDE opened")
        ' openHHPDE swallows open errors, so the state check is the only guard against reading
        ' from a closed connection.
        If oODBCConnection.State <> ConnectionState.Open Then
            TelteDex2017.writeLogFile("is Nothing")
            Exit Sub
        End If

        TelteDex2017.writeLogFile("HHPDE sendSQL")
        sendSQL("Select * From materialoptions")

        TelteDex2017.writeLogFile("HHPDE Start reading")
        oODBCReader = (oODBCCommand.ExecuteReader())

        TelteDex2017.writeLogFile("HHPDE read lines")
        Dim strMat As String = ""
        Dim tStr1 As String
        Dim tArr1() As String
        Do While oODBCReader.Read
            strMat = oODBCReader("strmat")

            TelteDex2017.writeLogFile("HHPDE Mat: " & strMat)

            ' Only names missing from cabPanelList are added; a panel that already exists keeps
            ' its values and is not updated from the database.
            If cabPanelList.Where(Function(a) a.panelName = strMat).ToList.Count = 0 Then
                cabPanelList.Add(New Panels)

                Try
                    cabPanelList.Last.panelName = oODBCReader("strmat")
                Catch ex As Exception
                    TelteDex2017.showMsgTelteDex("strmat", "", True)
                End Try


                Try
                    cabPanelList.Last.panelDescription = "HHPDE - " & oODBCReader("strmat")
                Catch ex As Exception
                    TelteDex2017.showMsgTelteDex("HHPDE - strmat " & oODBCReader("strmat"), "", True)
                End Try
                Try
                    cabPanelList.Last.panelThickness = valFromString(oODBCReader("nthickness").ToString)
                Catch ex As Exception
                    TelteDex2017.showMsgTelteDex("nthickness " & oODBCReader("strmat"), "", True)
                End Try
                Try
                    cabPanelList.Last.panelPriceSQM = valFromString(oODBCReader("nprice").ToString)
                Catch ex As Exception
                    TelteDex2017.showMsgTelteDex("nprice " & oODBCReader("strmat"), "", True)
                End Try
                Try
                    cabPanelList.Last.panelRotateable = 0
                    ' fturnable is mapped to 1 when true and stays 0 otherwise, including when
                    ' reading the field fails.
                    If oODBCReader("fturnable") = True Then
                        cabPanelList.Last.panelRotateable = 1
                    End If

                Catch ex As Exception
                    TelteDex2017.showMsgTelteDex("fturnable " & oODBCReader("strmat"), "", True)
                End Try


                ' strdecor_outside
                tStr1 = ""

                Try
                    ' Forward slashes are turned into backslashes before splitting, so the last
                    ' piece is the file name; for example "X:/decor/oak.jpg" yields oak.jpg.
                    ' Errors are ignored and leave tStr1 empty, which skips the texture.
                    If oODBCReader("strdecor_outside") Is Nothing Then
                        tStr1 = ""
                        tArr1 = Split(tStr1, "\")
                    Else
                        tStr1 = Replace(oODBCReader("strdecor_outside"), "/", "\")
                        tArr1 = Split(tStr1, "\")
                        If tArr1.Length <= 1 Then
                            tArr1 = Split(tStr1, "/")
                        End If
                    End If

                Catch ex As Exception

                End Try

                TelteDex2017.writeLogFile("HHPDE Texturestring: " & tStr1)
                ' The file is copied only when no copy exists yet and the source is reachable, but
                ' the relative path is stored in either case.
                If tStr1 <> "" Then
                    Try
                        If File.Exists(texturePathName & "\HHPDE\" & tArr1.Last) = False And File.Exists(tStr1) Then
                            File.Copy(tStr1, texturePathName & "\HHPDE\" & tArr1.Last)
                        End If
                        cabPanelList.Last.panelTexture = ".\HHPDE\" & tArr1.Last
                    Catch ex As Exception
                        TelteDex2017.showMsgTelteDex(texturePathName & "\HHPDE\" & tArr1.Last & " / " & tStr1, "", True)
                    End Try
                End If

                TelteDex2017.writeLogFile("HHPDE Texturestring: " & tStr1)


                ' The second command is needed because oODBCReader is still open on
                ' materialoptions; it looks up formats for the current material name.
                Try
                    oODBCCommand1 = New OdbcCommand("Select * From materialformats where strmat=?", oODBCConnection)
                    oODBCCommand1.Parameters.AddWithValue("?", oODBCReader("strmat"))
                    oODBCCommand1.ExecuteNonQuery()
                    oODBCReader1 = (oODBCCommand1.ExecuteReader())
                Catch ex As Exception
                    TelteDex2017.showMsgTelteDex("Cannot execute SQL!" & vbCrLf & ex.Message & vbCrLf & vbCrLf & "Select * From materialformats where strmat='" & oODBCReader("strmat") & "'", "!!!", True)
                End Try

                ' Each format row overwrites the raw size, so with several formats the last row
                ' read wins.
                Do While oODBCReader1.Read
                    cabPanelList.Last.panelRawLength = valFromString(oODBCReader1("nlength"))
                    cabPanelList.Last.panelRawWidth = valFromString(oODBCReader1("nwidth"))
                Loop


            End If


        Loop
        TelteDex2017.writeLogFile("HHPDE closing")

        closeHHPDE()
        TelteDex2017.writeLogFile("HHPDE closed")

    End Sub

    ''' <summary>
    ''' Adds edges from the materialedge table under the same rule as panels: an edgeName already in
    ''' cabEdgeList is skipped.
    ''' </summary>
    Public Sub importHHPDEEdges()
        openHHPDE()
        sendSQL("Select * From materialedge")
        oODBCReader = (oODBCCommand.ExecuteReader())

        Dim redStr As String = ""
        Do While oODBCReader.Read
            redStr = oODBCReader("strnumber")
            If cabEdgeList.Where(Function(a) a.edgeName = redStr).ToList.Count = 0 Then
                cabEdgeList.Add(New Edges)

                cabEdgeList.Last.edgeName = oODBCReader("strnumber")
                cabEdgeList.Last.edgeDescription = "HHPDE - " & oODBCReader("strnumber")
                cabEdgeList.Last.edgeThickness = valFromString(oODBCReader("nthickness"))
                cabEdgeList.Last.edgePricePM = valFromString(oODBCReader("ncost_per_meter"))

                ' strdecor is split only at backslashes. More than two pieces clears the texture,
                ' while one or two pieces store ".\HHPDE\" plus the last piece, copying the file
                ' first when the target is missing and the source exists.
                Dim tStr() As String = Split(oODBCReader("strdecor"), "\")
                If tStr Is Nothing Then
                    cabEdgeList.Last.edgeTexture = ""

                ElseIf tStr.Length > 2 Then
                    cabEdgeList.Last.edgeTexture = ""

                ElseIf File.Exists(texturePathName & "\HHPDE\" & tStr.Last) = False And File.Exists(oODBCReader("strdecor")) Then
                    File.Copy(oODBCReader("strdecor"), texturePathName & "\HHPDE\" & tStr.Last)
                    cabEdgeList.Last.edgeTexture = ".\HHPDE\" & tStr.Last
                Else
                    cabEdgeList.Last.edgeTexture = ".\HHPDE\" & tStr.Last

                End If

            End If

        Loop

        closeHHPDE()

    End Sub

    ''' <summary>
    ''' Builds panels from .hhm files in the folder named by INI [HHOS] HolzHerMat, inside its
    ''' optmat subfolder unless NoOptMat is "1". The panel name comes from the file name and the
    ''' size, thickness and price from lines in the file.
    ''' </summary>
    Public Sub importHHOSPanels()
        Dim cothStr As String = "\optmat"
        If INI.Lesen("HHOS", "NoOptMat", iniTelteDex) = "1" Then
            cothStr = ""
        End If

        Dim holzherMat As String = INI.Lesen("HHOS", "HolzHerMat", iniTelteDex)

        ' A trailing backslash is removed so that the paths joined below do not contain a double
        ' separator.
        If holzherMat.EndsWith("\") Then
            holzherMat = Mid(holzherMat, 1, Len(holzherMat) - 1)
        End If

        Dim FILENAME As String = holzherMat & cothStr & "\*.hhm"

        Try
            ' This Dir call only probes the path; an exception clears FILENAME, which skips the
            ' import after the message.
            Dir(FILENAME, FileAttribute.Normal)
        Catch ex As Exception
            FILENAME = ""
            MsgBox(ex.Message)
        End Try


        If holzherMat = "" Then
            MsgBox("INI-Eintrag [HHOS] HolzHerMat ist leer.")
            Exit Sub
        End If


        If FILENAME <> "" Then
            ' Stops when the folder has no .hhm file at all.
            If Dir(holzherMat & cothStr & "\*.hhm", FileAttribute.Normal) = "" Then
                MsgBox(holzherMat & cothStr & "\*.hhm" & vbCrLf & "kann nicht gelesen werden.")
                Exit Sub
            End If

            Dim myDirectory As New System.IO.DirectoryInfo(holzherMat & cothStr)
            ' Every file in the folder is opened and read, but only names ending in .HHM are
            ' parsed; other files leave nDec1 empty and are dropped by the thickness test.
            For Each file As System.IO.FileInfo In myDirectory.GetFiles
                Dim filename1 As String = holzherMat & cothStr & "\" & file.Name

                Dim inputStreamReader1 As System.IO.StreamReader = New System.IO.StreamReader(filename1, System.Text.Encoding.Default)
                Dim line1 As String = ""

                ' Cutting the last four characters removes the extension, so "Oak 19.hhm" names
                ' the panel "Oak 19".
                Dim nRoh1 As String = Left(file.Name, file.Name.Length - 4)
                Dim nDec1 As String = ""
                Dim nOX1 As String
                Dim nL1 As String
                Dim nW1 As String
                Do While inputStreamReader1.EndOfStream = False
                    ' Fields are split at single spaces, and a comma decimal becomes a dot, as in
                    ' "18,5" to "18.5". On an "OO" line, field 17 gives the thickness and field 19
                    ' the square-metre price.
                    line1 = Trim(inputStreamReader1.ReadLine())


                    Dim lineArr1() As String = Split(line1, " ")

                    If file.Name.ToUpper.EndsWith(".HHM") Then
                        If line1.StartsWith("OO") Then
                            nDec1 = Replace(lineArr1(17), ",", ".")
                            nOX1 = Replace(lineArr1(19), ",", ".")

                        ElseIf line1.StartsWith("M") Then
                            ' On an "M" line the raw length and width follow the quoted name. A
                            ' one-word name in field 1 uses fields 2 and 3, and an 18-field line
                            ' uses 3 and 4. Otherwise the loop scans from field 2 to the piece
                            ' ending in a quote, so 'M "Oak white" 2800 2070' gives 2800 and 2070.
                            If lineArr1(1).StartsWith("""") And lineArr1(1).EndsWith("""") And lineArr1(1).Length > 1 Then
                                nL1 = Replace(lineArr1(2), ",", ".")
                                nW1 = Replace(lineArr1(3), ",", ".")

                            ElseIf lineArr1.Length = 18 Then
                                nL1 = Replace(lineArr1(3), ",", ".")
                                nW1 = Replace(lineArr1(4), ",", ".")

                            Else
                                Dim n1 = 2
                                Do While lineArr1(n1).EndsWith("""") = False
                                    n1 += 1
                                Loop

                                n1 += 1

                                nL1 = Replace(lineArr1(n1), ",", ".")
                                nW1 = Replace(lineArr1(n1 + 1), ",", ".")

                            End If


                        End If


                    End If


                Loop
                inputStreamReader1.Dispose()
                inputStreamReader1 = Nothing

                ' With SwapDash set to "1", "Oak - white" becomes "Oak_-_white" before the name is
                ' matched against existing panels.
                If INI.Lesen("HHOS", "SwapDash", iniTelteDex) = "1" Then
                    nRoh1 = Replace(nRoh1, " - ", "_-_")
                End If

                ' Only files with a parsed thickness above zero change the list. A new name adds a
                ' panel, while an existing name updates the last matching panel's sizes, thickness
                ' and price but keeps its description and rotation flag.
                If Val(nDec1) > 0 Then

                    Dim matchingPanels As List(Of Panels) = cabPanelList.Where(Function(a) a.panelName = nRoh1).ToList

                    If matchingPanels.Count = 0 Then
                        cabPanelList.Add(New Panels)

                        cabPanelList.Last.panelName = nRoh1
                        cabPanelList.Last.panelDescription = "HHOS Import"
                        cabPanelList.Last.panelThickness = valFromString(nDec1)
                        cabPanelList.Last.panelRawLength = valFromString(nL1)
                        cabPanelList.Last.panelRawWidth = valFromString(nW1)
                        cabPanelList.Last.panelPriceSQM = valFromString(nOX1)
                        cabPanelList.Last.panelRotateable = 0
                    Else
                        matchingPanels.Last.panelThickness = valFromString(nDec1)
                        matchingPanels.Last.panelRawLength = valFromString(nL1)
                        matchingPanels.Last.panelRawWidth = valFromString(nW1)
                        matchingPanels.Last.panelPriceSQM = valFromString(nOX1)
                    End If
                End If


            Next


        End If
    End Sub

    Public Sub importHHOSEdges()

    End Sub

End Module
