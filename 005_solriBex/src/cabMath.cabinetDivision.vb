Option Explicit On

Imports System.IO
Imports System.Net
Imports Newtonsoft.Json.Linq

Partial Module cabMath

    ''' <summary>
    ''' Append mode creates the file when it is missing. Text is written in the system ANSI code
    ''' page, one line per call.
    ''' </summary>
    Public Sub appendToFile(ByVal FName As String, ByVal LStr As String)

        'File erweiternd beschreiben mit FName (Pfad/Filename) und LStr (Zeile)

        Dim aStream As New FileStream(FName, FileMode.Append, FileAccess.Write)
        Dim aWriter As StreamWriter
        aWriter = New StreamWriter(aStream, System.Text.Encoding.Default)
        aWriter.WriteLine(LStr)
        aWriter.Close()
        aStream.Close()
    End Sub
    ''' <summary>
    ''' Values are inserted as they are, without quoting or escaping, so each field must already be
    ''' valid JSON text. The caller adds the surrounding braces.
    ''' </summary>
    Public Function addItemToJson(itemsIN As globalVars.itemsInCabinet) As String

        Dim jsonStr As String = ""
        jsonStr = jsonStr & """" & "name" & """" & ":" & itemsIN.name & "," ' name
        jsonStr = jsonStr & """" & "width" & """" & ":" & itemsIN.width & "," ' width
        jsonStr = jsonStr & """" & "height" & """" & ":" & itemsIN.height & "," ' height
        jsonStr = jsonStr & """" & "depth" & """" & ":" & itemsIN.depth & "," ' depth
        jsonStr = jsonStr & """" & "amount" & """" & ":" & itemsIN.Amount & "," ' amount
        jsonStr = jsonStr & """" & "maxAmountInPile" & """" & ":" & itemsIN.MaxAmountInPile & "," 'pile of
        jsonStr = jsonStr & """" & "maxYPosition" & """" & ":" & itemsIN.MaxYPosition & "," 'on top of
        jsonStr = jsonStr & """" & "minYPosition" & """" & ":" & itemsIN.MinYPosition & "," 'below amount
        jsonStr = jsonStr & """" & "placementType" & """" & ":" & itemsIN.Placementtype & "," 'on top of
        jsonStr = jsonStr & """" & "groupName" & """" & ":" & itemsIN.Groupname & "" ' groupName

        Return jsonStr
    End Function

    Public Function getCabinetDivision(cabW As String, cabH As String, cabD As String, listOfItemsInCab As List(Of globalVars.itemsInCabinet), cabActive As Integer, cabAreaActive As Integer,
                                       Optional chooseCab As Integer = 0) As Integer

        'returns
        '>0 number of results
        '0   no results
        '-1  no value returned
        '-2  connection error

        Dim returnValue As Integer = 0

        ' This sets the protocol for the whole process and every later connection, not only this
        ' request.
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        Dim client As New RestSharp.RestClient("https://cabinet-planner.example/")

        Dim jsonStr As String = "{" & """" & "cabinetWidth" & """" & ":" & cabW & "," & """" & "cabinetHeight" & """" & ":" & cabH & "," & """" & "cabinetDepth" & """" & ":" & cabD & ","

        jsonStr = jsonStr & """" & "items" & """" & ": "

        jsonStr = jsonStr & "["


        For Each item As globalVars.itemsInCabinet In listOfItemsInCab

            jsonStr = jsonStr & "{" & addItemToJson(item)
            jsonStr = jsonStr & "},"

        Next

        If jsonStr.EndsWith(",") Then jsonStr = Mid(jsonStr, 1, Len(jsonStr) - 1)
        jsonStr = jsonStr & "]" & "}" 'removes last komma from string and adds close ]


        Dim requestJ As New RestSharp.RestRequest("/api/cabinets/fixed-size", RestSharp.DataFormat.Json)
        requestJ.AddJsonBody(jsonStr)
        requestJ.Method = RestSharp.Method.POST

        Dim response As RestSharp.IRestResponse = client.Execute(requestJ)
        Dim responseContent As String = response.Content


        ' This check runs before IsSuccessful, so a failed request with an empty body yields -1
        ' rather than -2.
        If responseContent.Length = 0 Then

            returnValue = -1 'no success
            getCabinetDivision = returnValue
            Exit Function
        End If

        Dim noDivisions As Integer = 0

        Dim listOfSections As New List(Of String)

        If response.IsSuccessful Then
            ' The body must be a JSON array; any other shape makes JArray.Parse throw out of this
            ' function.
            Dim obj As JArray = JArray.Parse(responseContent)

            For i = 0 To obj.Count - 1


                If i = chooseCab Then

                    For Each cabArea As JToken In obj(i)("groupsAndDividers").ToList


                        ' An entry without a position key is a group of sections. Entries with one
                        ' are dividers, and only vertical ones are counted.
                        If cabArea("position") Is Nothing Then
                            'cabinet with no verticals
                            Dim groupName As String = cabArea("name").ToString

                            For Each cabAreawithSec As JToken In cabArea("sectionsAndDividers").ToList

                                Dim sectionStr As String = ""

                                If cabAreawithSec("elements") IsNot Nothing Then
                                    For Each secDetails As JToken In cabAreawithSec("elements").ToList

                                        If secDetails("height") IsNot Nothing Then
                                            ' Each element adds ";height_name" followed by
                                            ' "_item_group_count" for each entry, e.g.
                                            ' ";350_Drawer_Shirt_Tops_4".
                                            sectionStr = sectionStr & ";" & secDetails("height").ToString & "_" & secDetails("name").ToString

                                            If secDetails("name") = "Drawer" Then
                                                ' Drawer entries come as rows in things_matrix. The
                                                ' first entry of a row gives name and group, and the
                                                ' row length is the count.
                                                For Each drawer As JToken In secDetails("things_matrix").ToList
                                                    sectionStr = sectionStr & "_" & drawer(0)("name").ToString & "_" & drawer(0)("groupName").ToString & "_" & drawer.Count
                                                Next
                                            Else
                                                For Each drawer As JToken In secDetails("things").ToList
                                                    sectionStr = sectionStr & "_" & drawer("name").ToString & "_" & drawer("groupName").ToString & "_" & drawer("things").Count
                                                Next
                                            End If

                                        End If
                                    Next
                                    ' Commas become dots so that Val, which only reads "." as
                                    ' decimal separator, can parse the heights later. The group
                                    ' name itself is not changed.
                                    listOfSections.Add(groupName & Replace(sectionStr, ",", ".")) 'group name added for mdrein II

                                ElseIf cabAreawithSec("name").ToString = "Divider" And cabAreawithSec("position").ToString = "vertical" Then

                                    noDivisions += 1

                                End If
                            Next

                        Else
                            ' cabinet with verticals

                            If (cabArea("name").ToString = "Divider" And cabArea("position").ToString = "vertical") Then
                                noDivisions += 1
                            End If
                        End If
                    Next

                End If

                ' The return value is the number of layouts in the response, not the number of
                ' sections read.
                returnValue = obj.Count


                If i = chooseCab Then Exit For

            Next

            ' The cabinet is rebuilt only when no area is active and at least one section was
            ' read; otherwise only the count is returned.
            If cabAreaActive = 0 And obj.Count > 0 And listOfSections.Count > 0 Then
                calcCabDivisions(noDivisions, cabActive, listOfSections) 'calculating divisions depending on response
            End If


        Else
            returnValue = -2 'connection error
        End If


        getCabinetDivision = returnValue
    End Function


    Public Function getCabinetDivisionDynamicSize(cabW As String, cabH As String, cabD As String, listOfItemsInCab As List(Of globalVars.itemsInCabinet), cabActive As Integer,
                                                  cabAreaActive As Integer, Optional chooseCab As Integer = 0) As Integer

        'returns
        '>0 number of results
        '0   no results
        '-1  no value returned

        Dim returnValue As Integer = 0

        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        Dim client As New RestSharp.RestClient("https://cabinet-planner.example/")

        Dim jsonStr As String = "{" & """" & "cabinetWidth" & """" & ":" & cabW & "," & """" & "cabinetHeight" & """" & ":" & cabH & "," & """" & "cabinetDepth" & """" & ":" & cabD & ","

        jsonStr = "{" & """" & "items" & """" & ": "

        jsonStr = jsonStr & "["

        For Each item As globalVars.itemsInCabinet In listOfItemsInCab

            jsonStr = jsonStr & "{" & addItemToJson(item)
            jsonStr = jsonStr & "},"

        Next

        If jsonStr.EndsWith(",") Then jsonStr = Mid(jsonStr, 1, Len(jsonStr) - 1)
        jsonStr = jsonStr & "]" & "}" 'removes last komma from string and adds close ]


        Dim requestJ As New RestSharp.RestRequest("/api/cabinets/dynamic-size", RestSharp.DataFormat.Json)
        requestJ.AddJsonBody(jsonStr)
        requestJ.Method = RestSharp.Method.POST

        Dim response As RestSharp.IRestResponse = client.Execute(requestJ)
        Dim responseContent As String = response.Content

        If responseContent.Length = 0 Then

            returnValue = -1 'no success
            getCabinetDivisionDynamicSize = returnValue
            Exit Function
        End If

        Dim noDivisions As Integer = 0 'for verticals
        Dim listOfSections As New List(Of String)

        If response.IsSuccessful Then
            Dim obj As JArray = JArray.Parse(responseContent)

            For i = 0 To obj.Count - 1

                If i = chooseCab Then
                    For Each cabArea As JToken In obj(i)("groupsAndDividers").ToList
                        If cabArea("position") Is Nothing Then
                            'cabinet with no verticals
                            Dim groupName As String = cabArea("name").ToString

                            For Each cabAreawithSec As JToken In cabArea("sectionsAndDividers").ToList

                                Dim sectionStr As String = ""
                                If cabAreawithSec("elements") IsNot Nothing Then
                                    For Each secDetails As JToken In cabAreawithSec("elements").ToList

                                        If secDetails("height") IsNot Nothing Then
                                            sectionStr = sectionStr & ";" & secDetails("height").ToString & "_" & secDetails("name").ToString

                                            If secDetails("name") = "Drawer" Then
                                                For Each drawer As JToken In secDetails("things_matrix").ToList
                                                    sectionStr = sectionStr & "_" & drawer(0)("name").ToString & "_" & drawer(0)("groupName").ToString & "_" & drawer.Count
                                                Next
                                            Else
                                                For Each drawer As JToken In secDetails("things").ToList
                                                    sectionStr = sectionStr & "_" & drawer("name").ToString & "_" & drawer("groupName").ToString & "_" & drawer("things").Count
                                                Next
                                            End If

                                        End If
                                    Next
                                    listOfSections.Add(groupName & Replace(sectionStr, ",", ".")) 'group name added for mdrein II

                                ElseIf cabAreawithSec("name").ToString = "Divider" And cabAreawithSec("position").ToString = "vertical" Then

                                    noDivisions += 1

                                End If

                            Next

                        Else
                            ' cabinet with verticals

                            If (cabArea("name").ToString = "Divider" And cabArea("position").ToString = "vertical") Then
                                noDivisions += 1
                            End If
                        End If
                    Next

                End If
                returnValue = obj.Count
                If i = chooseCab Then Exit For
            Next

            If cabAreaActive = 0 And obj.Count > 0 And listOfSections.Count > 0 Then
                calcCabDivisions(noDivisions, cabActive, listOfSections) 'calculating divisions depending on response

            End If

        Else
            returnValue = -2 'connection error
        End If

        getCabinetDivisionDynamicSize = returnValue 'number of areas so user knows cabinet was broken down into elements. Number also useful for calculating empty cabinets

    End Function


    Public Sub loadCabinetDivision(cabW As String, cabH As String, cabD As String, listOfItemsInCab As List(Of globalVars.itemsInCabinet), cabActive As Integer, cabAreaActive As Integer, fileNameStr As String)

        Dim cabDataStreamer As StreamReader
        cabDataStreamer = New StreamReader(fileNameStr, System.Text.Encoding.Default)
        Dim stringStreamer As String = ""
        Dim openBracketCounts As Integer = 0
        Dim openBracketCountsArr As Integer = 0
        Dim listOfSections As New List(Of String)

        ' Each ReadLine replaces the previous text, so only the last line of the file is parsed.
        Do While Not cabDataStreamer.EndOfStream
            stringStreamer = Trim(cabDataStreamer.ReadLine())
        Loop
        cabDataStreamer.Dispose()
        cabDataStreamer = Nothing
        'group Verticals
        stringStreamer = Replace(stringStreamer, "{", ",{,")
        stringStreamer = Replace(stringStreamer, "[", ",[,")

        stringStreamer = Replace(stringStreamer, "}", ",}")
        stringStreamer = Replace(stringStreamer, "]", ",]")

        Dim strArr As String() 'string array
        strArr = Split(stringStreamer, ",")
        'X X X X X X X X X X X X X X X X X X X X X X X X X X X X 
        Dim noVerticalsDivider As Integer = 0
        Dim listOfSectionsWithDividers As New List(Of String)
        Dim flagGroupsAndDividers As Integer = 0
        Dim flagSectionsAndDividers As Integer = 0
        Dim countOpenBrackToFindEndOfGroup As Integer = 0
        Dim countOpenBrackToFindEndOfSection As Integer = 0
        Dim sectionName As String = ""
        Dim verticalStr As String = ""

        For x As Integer = 0 To strArr.Length - 1 'count open and closed brackets depending on that flags will be activated for checking group and sections. Into these checks the open bracket number will be counted.
            If strArr(x).Contains("{") Then
                openBracketCounts += 1
            End If

            If strArr(x).Contains("}") Then
                If flagGroupsAndDividers = 1 And openBracketCounts = countOpenBrackToFindEndOfGroup Then
                    flagGroupsAndDividers = 0 ' refresh flag for group of sections and dividers
                End If

                If flagSectionsAndDividers = 1 And openBracketCounts = countOpenBrackToFindEndOfSection Then
                    flagSectionsAndDividers = 0 'refresh flage for sections and dividers
                End If
                openBracketCounts -= 1


            End If

            If strArr(x).Contains("[") Then
                openBracketCountsArr += 1
            End If
            If strArr(x).Contains("]") Then
                openBracketCountsArr -= 1
            End If
            If strArr(x).Contains("groupsAndDividers") Then
                flagGroupsAndDividers = 1
                countOpenBrackToFindEndOfGroup = openBracketCounts ' no of opem brackets at the start of group something like {"groupsAndDividers:[{" = 3. When openbracketcounts is 3 again the end of a group will be found
            End If
            If strArr(x).Contains("sectionsAndDividers") Then
                flagSectionsAndDividers = 1
                countOpenBrackToFindEndOfSection = openBracketCounts 'same here
                If sectionName <> "" Then
                    ' A new sectionsAndDividers block closes the pending section, which is stored
                    ' as its name plus its heights.
                    listOfSectionsWithDividers.Add(sectionName & verticalStr)
                    sectionName = ""
                    verticalStr = ""
                End If
            End If

            ' Every token containing "vertical" inside a group counts as one vertical divider and
            ' also closes the pending section.
            If flagGroupsAndDividers = 1 And strArr(x).Contains("vertical") Then 'if this is the case all verticals will be added to a List
                noVerticalsDivider += 1
                If sectionName <> "" Then
                    listOfSectionsWithDividers.Add(sectionName & verticalStr)
                    sectionName = ""
                    verticalStr = ""
                End If
            End If
            If flagSectionsAndDividers = 1 And strArr(x).Contains("height") Then
                ' The element name is only looked for in the token just before "height". In the
                ' file, the name key has to come immediately before the height key.
                If strArr(x - 1).Contains("Shelf") Then
                    Dim strSpliLine As String() 'apeak
                    ' Keeps the text after the first colon. "height":350 adds ";350" for a shelf
                    ' and ";350CR" for a rail.
                    strSpliLine = Split(strArr(x), ":")
                    If strSpliLine.Length > 1 Then
                        verticalStr = verticalStr & ";" & strSpliLine(1)
                    End If
                End If

                If strArr(x - 1).Contains("Clothes Rail") Then
                    Dim strSpliLine As String() 'apeak
                    strSpliLine = Split(strArr(x), ":")
                    If strSpliLine.Length > 1 Then
                        verticalStr = verticalStr & ";" & strSpliLine(1) & "CR"
                    End If
                End If

            End If
            ' The quotes are stripped from the value. A later groupName in the same section
            ' replaces the earlier one.
            If flagSectionsAndDividers = 1 And strArr(x).Contains("groupName") Then 'add section name
                Dim strSpliLine As String() 'apeak
                strSpliLine = Split(strArr(x), ":")
                If strSpliLine.Length > 1 Then
                    sectionName = Replace(strSpliLine(1), """", "")
                End If

            End If

        Next

        ' The last section has no following marker, so it is stored here.
        If sectionName <> "" Then
            listOfSectionsWithDividers.Add(sectionName & verticalStr)
            sectionName = ""
            verticalStr = ""
        End If
        ' Only with no active area is the cabinet rebuilt; otherwise the file is read without any
        ' change to the cabinet.
        If cabAreaActive = 0 Then
            calcCabDivisions(noVerticalsDivider, cabActive, listOfSectionsWithDividers) 'calculating divisions depending on respondse
        End If

    End Sub

    Public Sub calcCabDivisions(noVerticals As Integer, cabActive As Integer, listOfSections As List(Of String))

        ' The vertical count is stored before the redraw, and column areas 1 to noVerticals + 1
        ' are written afterwards. listOfSections needs at least noVerticals + 1 entries.
        globalVars.cabParameterList(cabActive).cabParaNoVDprop = noVerticals

        If noVerticals > 0 Then
            TelteDex2017.drawCabinetLocal(0)
        End If

        For x As Integer = 0 To noVerticals

            Dim sectionArray As String() 'apeak
            sectionArray = Split(listOfSections(x), ";")

            If noVerticals = 0 Then
                ' The first entry is the group name and the last is read as the overall height, so
                ' Count - 2 entries lie between them. "A;300_Shelf;400_Drawer;1000" gives 2.
                globalVars.cabParameterList(cabActive).cabParaNoHDprop = (sectionArray.Count - 2)
            Else
                globalVars.cabParameterList(cabActive).cabAreaList(x + 1).cabAreaParameters.noHDivider = (sectionArray.Count - 2)

                cabParameterBackup(x + 1, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x + 1).idColumnprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x + 1).idRowprop, 0,
            globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x + 1).idSubAreaprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(x + 1).idLevelprop, "1_" & (x + 1).ToString)
            End If

        Next
        TelteDex2017.drawCabinetLocal(0)


        Dim cabAreaCount As Integer

        ' Column areas occupy indices 1 to noVerticals + 1, so section areas start right after
        ' them. With 2 verticals they start at 4; with none they start at 1, because the whole
        ' cabinet is a single column.
        cabAreaCount = noVerticals + 2

        If noVerticals = 0 Then
            cabAreaCount -= 1
        End If
        'loop now through all sections separated by a vertical divisions which were calculated before, ca = colum area (left right..)
        'here is the look for inserting the data into the puffer

        'all parameter were backed up and now used to write the information to the puffer

        globalVars.cabParameterList(cabActive).cabAreaList(cabAreaCount).cabAreaParameters.fronts.Clear()
        globalVars.cabParameterList(cabActive).cabAreaList(cabAreaCount).cabAreaParameters.interiors.Clear()

        For vv As Integer = 0 To noVerticals
            Dim divisionArray As String() 'apeak
            divisionArray = Split(listOfSections(vv), ";")
            ' Val reads only the leading number, so "400CR" gives 400 and a non-numeric entry
            ' gives 0.
            Dim sectionHeight As Double = Val(divisionArray.Last) 'overall height of section, as it is the last element in the array

            For ss As Integer = 0 To divisionArray.Count - 2 'loop through all sections in area

                ' Stores the section's share of the overall height, rounded to two places. 300 of
                ' 1000 gives 0.3.
                globalVars.cabParameterList(cabActive).cabAreaList(cabAreaCount).cabAreaParameters.areaHeight = Math.Round(Val(divisionArray(ss + 1)) / sectionHeight, 2) 'calculating are height in percent of total high

                Dim sectionParametersArray As String() 'apeak
                sectionParametersArray = Split(divisionArray(ss + 1), "_")

                If sectionParametersArray.Count > 2 Then
                    globalVars.cabParameterList(cabActive).cabAreaList(cabAreaCount).cabAreaParameters.areaNameString = sectionParametersArray(2)
                Else
                    globalVars.cabParameterList(cabActive).cabAreaList(cabAreaCount).cabAreaParameters.areaNameString = ""
                End If

                ' Drawer sections get a front and clothes-rail sections an interior; other
                ' sections get neither.
                If divisionArray(ss + 1).Contains("Drawer") Then
                    globalVars.cabParameterList(cabActive).cabAreaList(cabAreaCount).cabAreaParameters.fronts.Add(New cabAreaParameter.front(5))
                ElseIf divisionArray(ss + 1).Contains("Clothes Rail") Then
                    globalVars.cabParameterList(cabActive).cabAreaList(cabAreaCount).cabAreaParameters.interiors.Add(New cabAreaParameter.interior(3))
                End If

                'this writes the information to the puffer
                If noVerticals = 0 Then
                    ' Backup ids are "1_section" without verticals and "1_column_section" with
                    ' them. Column 2, section 3 gives "1_2_3".
                    cabParameterBackup(cabAreaCount, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaCount).idColumnprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaCount).idRowprop, 0,
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaCount).idSubAreaprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaCount).idLevelprop, "1_" & (ss + 1).ToString)
                Else
                    cabParameterBackup(cabAreaCount, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaCount).idColumnprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaCount).idRowprop, 0,
                    globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaCount).idSubAreaprop, globalVars.cabParameterList(globalVars.cabParameterActive).cabAreaList(cabAreaCount).idLevelprop, "1_" & (vv + 1).ToString & "_" & (ss + 1).ToString)
                End If

                ' The next slot is cleared before it is filled, so cabAreaList must hold one index
                ' past the last section written.
                cabAreaCount += 1
                'clear all former data
                globalVars.cabParameterList(cabActive).cabAreaList(cabAreaCount).cabAreaParameters.fronts.Clear()
                globalVars.cabParameterList(cabActive).cabAreaList(cabAreaCount).cabAreaParameters.interiors.Clear()
            Next


        Next


    End Sub
    'X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X 
    Public Function replaceStrUCase(inStr As String, searchStr As String, replaceStr As String) As String

        ' A Nothing input is returned as Nothing; a Nothing replacement counts as empty text.
        If Not inStr Is Nothing Then

            If INI.Lesen("CNC", "UCase", iniTelteDex) <> "1" Then
                If replaceStr Is Nothing Then
                    replaceStr = ""
                End If
                inStr = Replace(inStr, searchStr, replaceStr)
            Else
                If replaceStr Is Nothing Then
                    replaceStr = ""
                End If
                ' With the UCase setting on, matching ignores case and the whole returned string
                ' is upper case, not just the replaced parts.
                inStr = Replace(inStr.ToUpper, searchStr.ToUpper, replaceStr.ToUpper)
            End If


        End If

        Return inStr
    End Function

    Public Sub replaceVarInFile(topfile As String, findStr() As String, ByVal replaceStr() As String) 'ss

        ' The temp file is removed first because it is opened in Append mode and would otherwise
        ' extend an old copy.
        If System.IO.File.Exists(topfile & "__") Then
            Kill(topfile & "__")
        End If

        Dim aStream As New FileStream(topfile & "__", FileMode.Append, FileAccess.Write)
        Dim myReader As StreamReader
        Dim aWriter As StreamWriter
        Dim zeileStr As String
        Try
            myReader = New StreamReader(topfile, System.Text.Encoding.Default)

        Catch exp As Exception
            ' If errors occur, we display a MsgBox.  
            If startPelraToCustomer = False Then
                MessageBox.Show(New Form With {.TopMost = True}, exp.Message)
            End If
            aStream.Close()
            Exit Sub
        End Try

        aWriter = New StreamWriter(aStream, System.Text.Encoding.Default)

        Do While Not myReader.EndOfStream
            ' Lines are trimmed, so leading and trailing whitespace in the file is lost.
            zeileStr = Trim(myReader.ReadLine())
            ' Pairs are applied in array order, so text inserted by one replacement can be matched
            ' by a later find string. replaceStr needs at least as many entries as findStr.
            For i As Integer = 0 To findStr.Length - 1
                zeileStr = Replace(zeileStr, findStr(i), replaceStr(i))
            Next


            aWriter.WriteLine(zeileStr)
        Loop

        aWriter.Close()
        aStream.Close()
        myReader.Dispose()
        myReader = Nothing


        'File sichern und umbenennen    
        'altes File löschen, wenn vorhanden()
        If System.IO.File.Exists(topfile & "__") Then
            ' The original is only replaced when the temp file exists. It is deleted, the temp
            ' file is copied over it, and then the temp file is removed.
            If System.IO.File.Exists(topfile) Then Kill(topfile)
            'File umbennen
            FileCopy(topfile & "__", topfile)
            Kill(topfile & "__")
        End If

    End Sub
    'X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X X 
    Public Function checkPartIsFront(partIN As cabParts) As Boolean

        'Check if part is diorectly connectod to a front
        '
        If partIN.partName = nameKlappe Then 'partname and klappe

            ' A part named nameKlappe, or one without an id, counts as a front.
            checkPartIsFront = True
            Exit Function
        End If

        If partIN.idPartStr Is Nothing Then 'for older versions without id
            checkPartIsFront = True
            Exit Function
        End If

        If partIN.idPartStr.Contains("_front") Then
            checkPartIsFront = True
        Else
            checkPartIsFront = False
        End If

    End Function

    Public Function DetermineArcDirection(ByVal p1 As Point, ByVal p2 As Point, ByVal p3 As Point) As String
        Dim v1 As New Point(p2.X - p1.X, p2.Y - p1.Y)
        Dim v2 As New Point(p3.X - p2.X, p3.Y - p2.Y)
        ' This is the z part of the cross product of the two segments. (0,0), (1,0), (1,1) gives
        ' 1, which is counterclockwise with Y pointing up but appears clockwise in screen
        ' coordinates, where Y points down.
        Dim xp As Double = v1.X * v2.Y - v1.Y * v2.X
        If xp > 0 Then Return "Counterclockwise"
        If xp < 0 Then Return "Clockwise"
        Return "Collinear"
    End Function

    Public Function MakeScreenshot() As Bitmap
        'Create a new Bitmap object the size of the screen
        Dim screenShot As Bitmap
        ' Needs an active form of this application, since Form.ActiveForm is Nothing when another
        ' application has focus. The screen area under the form is copied, so windows lying over
        ' it are captured too. screenshot.bmp is overwritten on each call, and the caller gets the
        ' bitmap.
        screenShot = New Bitmap(Form.ActiveForm.Bounds.Width, Form.ActiveForm.Bounds.Height)

        'Create a graphics object from the bitmap
        Dim GFX As Graphics = Graphics.FromImage(screenShot)

        'Take the screenshot from the upper left corner to the right bottom corner
        GFX.CopyFromScreen(Form.ActiveForm.Bounds.Location, New Point(0, 0), Form.ActiveForm.Bounds.Size)
        GFX.Dispose()

        'Save the screenshot to the program folder
        screenShot.Save(Application.StartupPath & "\screenshot.bmp")
        Return screenShot
    End Function
End Module
