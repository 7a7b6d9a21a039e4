' Writes a cabinet project as an XML order file, together with CNC program files and a screenshot,
' into a folder named after the chosen save file, then packs that folder's files into a zip
' archive. exportAllCabParts drives the run: openXMLFile sets up the folder and the shared writer,
' writeStartOfXMLFile emits the order header, and each cabinet gets writePosition,
' writeTeilCabParts for each qualifying part, and writePositionEnd. writeEndOfXMLFile and
' closeXMLFile then finish the document. All of these share the module-level stream and path
' fields, so the open call must come first and the close call last. Elements are opened in one
' method and closed in another, so the call order is also what keeps the XML well formed.
Imports System.IO
Imports System
Imports System.IO.Packaging
Imports System.Security

Module exportHOMAG_PM
    ''' <summary>
    ''' File stream under the shared writer. openXMLFile creates it and closeXMLFile closes it, so
    ''' it is only usable between those two calls.
    ''' </summary>
    Dim fso As FileStream
    ''' <summary>
    ''' Single UTF-8 writer that every write method appends to. Its buffered text reaches the file
    ''' when closeXMLFile closes it.
    ''' </summary>
    Dim wo As StreamWriter
    ''' <summary>
    ''' Output folder that openXMLFile derives from the save path. project.xml, the screenshot and
    ''' the archive's file list all come from it.
    ''' </summary>
    Dim dirStr As String = ""
    ''' <summary>
    ''' Full path of the zip archive, placed inside dirStr and named after the save file.
    ''' </summary>
    Dim fileStr As String = ""
    Dim nameImagesDir As String = ""
    Dim strDir As String = ""
    ''' <summary>
    ''' Folder that writeTeilCabParts copies CNC program files into. openXMLFile builds it from
    ''' dirStr plus strDir and nameImagesDir.
    ''' </summary>
    Dim dirImage As String
    ''' <summary>
    ''' Screenshot name that exportAllCabParts sets before calling writeStartOfXMLFile, which writes
    ''' it into the order's image entry.
    ''' </summary>
    Dim screenFileName As String
    Dim openFrontOld As Boolean
    ''' <summary>
    ''' Only the first character, a double quote, is ever used, as the attribute value delimiter.
    ''' </summary>
    Dim TZ As String = Chr(34) & "," & Chr(34)

    ''' <summary>
    ''' Builds the output folder from the save path and opens the writer on project.xml inside it.
    ''' For example, "C:/out/job.xml" becomes "C:\out\job.xml" and splits into "C:", "out" and
    ''' "job.xml", giving dirStr "C:\out\job", fileStr "C:\out\job\job.zip" and the XML at
    ''' "C:\out\job\project.xml".
    ''' </summary>
    Public Sub openXMLFile(ByVal saveFile As String)
        ' Deletes a file at the exact path given. The XML itself is written later as project.xml
        ' in the new folder, not at this path.
        If File.Exists(saveFile) = True Then
            Kill(saveFile)
        End If

        ' Forward slashes become backslashes first, so both separator styles split the same way.
        Dim newStr() As String = Split(Replace(saveFile, "/", "\"), "\")

        ' A path without any separator opens nothing, so callers must pass a path that includes a
        ' folder.
        If newStr.Length > 1 Then

            dirStr = newStr(0)
            ' Rejoins every segment except the last one, the file name, to rebuild the parent
            ' folder.
            For cc As Integer = 1 To newStr.Length - 2
                dirStr = dirStr & "\" & newStr(cc)
            Next

            ' Replace compares case-sensitively here, so only a lowercase ".xml" is removed;
            ' "JOB.XML" would keep its extension in the folder name.
            dirStr = dirStr & "\" & Replace(newStr.Last, ".xml", "")
            fileStr = dirStr & "\" & Replace(newStr.Last, ".xml", ".zip")

            dirImage = dirStr & strDir & nameImagesDir

            If Not Directory.Exists(dirStr) Then
                MkDir(dirStr)
            End If

            If Not Directory.Exists(dirImage) Then
                MkDir(dirImage)
            End If

            ' Deletes an old archive so the later Package.Open with OpenOrCreate starts from an
            ' empty package rather than adding to earlier contents.
            If File.Exists(fileStr) = True Then
                Kill(fileStr)
            End If

            saveFile = dirStr & "\project.xml"

            ' FileMode.Create truncates a project.xml left in the same folder by an earlier run.
            fso = New FileStream(saveFile, FileMode.Create, FileAccess.Write)
            wo = New StreamWriter(fso, System.Text.Encoding.UTF8)

        End If
    End Sub

    ''' <summary>
    ''' Closing the writer first flushes its buffered text into the stream before the stream itself
    ''' is closed.
    ''' </summary>
    Public Sub closeXMLFile()
        wo.Close()
        fso.Close()
    End Sub

    ''' <summary>
    ''' Writes the XML declaration and opens the project, orders and order elements. The order stays
    ''' open for the cabinet entities that follow, and writeEndOfXMLFile closes all three.
    ''' </summary>
    Public Sub writeStartOfXMLFile()

        Dim projectName1 As String = nameProjectInfoStr
        Dim projectName2 As String = nameProjectCustomerStr
        Dim projectName3 As String = nameProjectStr
        Dim xmlStr1 As String
        Dim xmlStr2 As String

        ' Month and day are padded to two digits by hand: month 3 gives "3", which is padded to
        ' "03", while day 12 stays "12".
        Dim xmlDateStr1 As String = Now.Month
        Dim xmlDateStr2 As String = Now.Day

        If xmlDateStr1.Length = 1 Then
            xmlDateStr1 = "0" & xmlDateStr1
        End If

        If xmlDateStr2.Length = 1 Then
            xmlDateStr2 = "0" & xmlDateStr2
        End If

        ' Order and delivery dates are built the same way from the local date, both with a
        ' midnight time and a Z suffix.
        xmlStr1 = Now.Year & "-" & xmlDateStr1 & "-" & xmlDateStr2 & "T00:00:00.0000000Z"
        xmlStr2 = Now.Year & "-" & xmlDateStr1 & "-" & xmlDateStr2 & "T00:00:00.0000000Z"

        ' Character codes 60 and 63 form "<?", and 63 and 62 form "?>", which together wrap the
        ' XML declaration.
        wo.WriteLine(Chr(60) & Chr(63) & "xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & Chr(63) & Chr(62))

        wo.WriteLine("<project xmlns:xsi=" & TZ.Chars(0) & "http://www.w3.org/2001/XMLSchema-instance" & TZ.Chars(0) & " xsi:schemaLocation=" & TZ.Chars(0) & "http://schemas.datacontract.org/2004/07/HomagGroup.ProductionManager.Core.Logic.Import ImportExport.xsd" & TZ.Chars(0) & " xmlns=" & TZ.Chars(0) & "http://schemas.datacontract.org/2004/07/HomagGroup.ProductionManager.Core.Logic.Import" & TZ.Chars(0) & " >")
        wo.WriteLine("<orders>")
        wo.WriteLine("<order>")
        wo.WriteLine("<properties>")
        ' SecurityElement.Escape turns characters such as &, < and quotes into entities, so
        ' project names cannot break out of the attribute value.
        wo.WriteLine("<param name=" & TZ.Chars(0) & "OrderName" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(projectName1) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "CustomerName" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(projectName2) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "CustomerNumber" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(projectName3) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "OrderDate" & TZ.Chars(0) & " value=" & TZ.Chars(0) & xmlStr1 & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "DeliveryDate" & TZ.Chars(0) & " value=" & TZ.Chars(0) & xmlStr2 & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "AddressField1" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "AddressField2" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "AddressField3" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "AddressField4" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
        wo.WriteLine("</properties>")
        wo.WriteLine("<images>")
        wo.WriteLine("<image>")
        wo.WriteLine("<properties>")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Category" & TZ.Chars(0) & " value=" & TZ.Chars(0) & "Unknown" & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Description" & TZ.Chars(0) & " value=" & TZ.Chars(0) & "Order" & TZ.Chars(0) & " />")
        ' Points the single order image at the screenshot. screenFileName must already be set, or
        ' both values are written empty.
        wo.WriteLine("<param name=" & TZ.Chars(0) & "OriginalFileName" & TZ.Chars(0) & " value=" & TZ.Chars(0) & screenFileName & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "ImageLinkBinary" & TZ.Chars(0) & " value=" & TZ.Chars(0) & screenFileName & TZ.Chars(0) & " />")
        wo.WriteLine("</properties>")
        wo.WriteLine("</image>")
        wo.WriteLine("</images>")

    End Sub

    Public Sub writeEndOfXMLFile()
        wo.WriteLine("</order>")
        wo.WriteLine("</orders>")
        wo.WriteLine("</project>")

    End Sub

    ''' <summary>
    ''' Opens an entities/entity block for one cabinet and writes its properties and an empty image
    ''' entry. The entity is left open so part entities can nest inside it until writePositionEnd
    ''' closes it.
    ''' </summary>
    Public Sub writePosition(ByVal cabID As Integer)

        Dim posCount As Integer
        Dim posStr As String
        Dim posCab As String

        ' An out-of-range index writes nothing. writePositionEnd uses the same check, so a skipped
        ' cabinet also gets no stray closing tags.
        If cabID > cabParameterList.Count - 1 Or cabID < 0 Then
            Exit Sub
        End If

        posCount = cabID + 1
        posStr = cabParameterList(cabID).cabName & "_" & posCount

        If cabParameterList(cabID).cabName = "" Then
            posCab = "Korpus" & posCount
        End If

        wo.WriteLine("<entities>")
        wo.WriteLine("<entity>")
        wo.WriteLine("<properties>")

        wo.WriteLine("<param name=" & TZ.Chars(0) & "Typ" & TZ.Chars(0) & " value=" & TZ.Chars(0) & "OrderItem" & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Barcode" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
        ' Item numbers are one-based: cabinet index 0 is written as item 1. writeTeilCabParts
        ' writes the same number for that cabinet's parts.
        wo.WriteLine("<param name=" & TZ.Chars(0) & "OrderItemNumber" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cabID + 1 & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "ArticleNumber" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "ArticleDescription" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(cabParameterList(cabID).cabName) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "ArticleGroup" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Quantity" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cabParameterList(cabID).cabAmount & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "QuantityUnit" & TZ.Chars(0) & " value=" & TZ.Chars(0) & "pcs" & TZ.Chars(0) & " />")
        ' Cabinet width, height and depth map onto Length, Width and Thickness, in that order.
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Length" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cabParameterList(cabID).cabParaWidthprop & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Width" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cabParameterList(cabID).cabParaHeightprop & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Thickness" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cabParameterList(cabID).cabParaDepthprop & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Grain" & TZ.Chars(0) & " value=" & TZ.Chars(0) & "0" & TZ.Chars(0) & " />")
        wo.WriteLine("</properties>")
        wo.WriteLine("<images>")
        wo.WriteLine("<image>")
        wo.WriteLine("<properties>")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Category" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Description" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "OriginalFileName" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "ImageLinkBinary" & TZ.Chars(0) & " value=" & TZ.Chars(0) & nameImagesDir & strDir & TZ.Chars(0) & " />")
        wo.WriteLine("</properties>")
        wo.WriteLine("</image>")
        wo.WriteLine("</images>")

    End Sub

    ''' <summary>
    ''' Closes the entity and entities opened by writePosition for the same index. Its bounds check
    ''' mirrors writePosition so opens and closes stay paired.
    ''' </summary>
    Public Sub writePositionEnd(ByVal cabID As Integer)

        Dim posCount As Integer
        Dim posStr As String
        Dim posCab As String

        If cabID > cabParameterList.Count - 1 Or cabID < 0 Then
            Exit Sub
        End If

        posCount = cabID + 1
        posStr = cabParameterList(cabID).cabName & "_" & posCount

        If cabParameterList(cabID).cabName = "" Then
            posCab = "Korpus" & posCount
        End If

        wo.WriteLine("</entity>")
        wo.WriteLine("</entities>")

    End Sub

    ''' <summary>
    ''' Writes one part as a production-order entity nested in the current cabinet. Before that, it
    ''' stamps each of the part's up to three CNC program files with an identifier and slot number,
    ''' then copies those files into dirImage as image attachments.
    ''' </summary>
    Public Sub writeTeilCabParts(ByVal cabID As Integer, ByVal partID As Integer)

        Dim mprFlag As Boolean = False
        Dim fileCNC1 As String = ""
        Dim fileCNC2 As String = ""
        Dim fileCNC3 As String = ""
        Dim countCNC As Integer = 0
        ' Default category label for CNC attachments. A non-empty UseCNCExt setting read through
        ' INI.Lesen replaces it.
        Dim cncExt As String = "MPR"

        If INI.Lesen("HOMAG", "UseCNCExt", iniTelteDex) <> "" Then
            cncExt = INI.Lesen("HOMAG", "UseCNCExt", iniTelteDex)
        End If

        ' Slots 32, 33 and 34 of the part array hold up to three CNC program paths. Each non-empty
        ' one is counted and cut to its file name, so "C:\cnc\side.mpr" gives "side.mpr", unless
        ' UseFullPath is "1".
        If cabParameterList(cabID).cabPartList(partID).partListArray(32) IsNot Nothing And cabParameterList(cabID).cabPartList(partID).partListArray(32) <> "" Then
            fileCNC1 = Split(cabParameterList(cabID).cabPartList(partID).partListArray(32), "\").Last

            If INI.Lesen("HOMAG", "UseFullPath", iniTelteDex) = "1" Then
                fileCNC1 = cabParameterList(cabID).cabPartList(partID).partListArray(32)
            End If

            countCNC = countCNC + 1
        End If

        If cabParameterList(cabID).cabPartList(partID).partListArray(33) IsNot Nothing And cabParameterList(cabID).cabPartList(partID).partListArray(33) <> "" Then
            fileCNC2 = Split(cabParameterList(cabID).cabPartList(partID).partListArray(33), "\").Last

            If INI.Lesen("HOMAG", "UseFullPath", iniTelteDex) = "1" Then
                fileCNC2 = cabParameterList(cabID).cabPartList(partID).partListArray(33)
            End If

            countCNC = countCNC + 1
        End If

        If cabParameterList(cabID).cabPartList(partID).partListArray(34) IsNot Nothing And cabParameterList(cabID).cabPartList(partID).partListArray(34) <> "" Then
            fileCNC3 = Split(cabParameterList(cabID).cabPartList(partID).partListArray(34), "\").Last

            If INI.Lesen("HOMAG", "UseFullPath", iniTelteDex) = "1" Then
                fileCNC3 = cabParameterList(cabID).cabPartList(partID).partListArray(34)
            End If

            countCNC = countCNC + 1
        End If

        ' Replacement runs as a second pass because every file needs the final count. With slots
        ' 32 and 34 filled, countCNC is 2 and the slot 34 file gets number "3" with count "2", so
        ' the number reflects the slot, not the file's rank.
        If cabParameterList(cabID).cabPartList(partID).partListArray(32) IsNot Nothing And cabParameterList(cabID).cabPartList(partID).partListArray(32) <> "" Then
            ' The identifier written into the file is built from idTimerStr and slot 36, the same
            ' way as the Barcode value below. exportAllCabParts must therefore set idTimerStr
            ' before calling this.
            replaceVarInFile(cabParameterList(cabID).cabPartList(partID).partListArray(32), {"$IDHOMAG$", "$MPRNUMBER$", "$MPRCOUNT$"}, {idTimerStr & "_" & cabParameterList(cabID).cabPartList(partID).partListArray(36), "1", countCNC.ToString})
        End If

        If cabParameterList(cabID).cabPartList(partID).partListArray(33) IsNot Nothing And cabParameterList(cabID).cabPartList(partID).partListArray(33) <> "" Then
            replaceVarInFile(cabParameterList(cabID).cabPartList(partID).partListArray(33), {"$IDHOMAG$", "$MPRNUMBER$", "$MPRCOUNT$"}, {idTimerStr & "_" & cabParameterList(cabID).cabPartList(partID).partListArray(36), "2", countCNC.ToString})
        End If

        If cabParameterList(cabID).cabPartList(partID).partListArray(34) IsNot Nothing And cabParameterList(cabID).cabPartList(partID).partListArray(34) <> "" Then
            replaceVarInFile(cabParameterList(cabID).cabPartList(partID).partListArray(34), {"$IDHOMAG$", "$MPRNUMBER$", "$MPRCOUNT$"}, {idTimerStr & "_" & cabParameterList(cabID).cabPartList(partID).partListArray(36), "3", countCNC.ToString})
        End If

        wo.WriteLine("<entities>")
        wo.WriteLine("<entity>")
        wo.WriteLine("<properties>")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Typ" & TZ.Chars(0) & " value=" & TZ.Chars(0) & "ProductionOrder" & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Barcode" & TZ.Chars(0) & " value=" & TZ.Chars(0) & idTimerStr & "_" & cabParameterList(cabID).cabPartList(partID).partListArray(36) & TZ.Chars(0) & " />")

        wo.WriteLine("<param name=" & TZ.Chars(0) & "CncProgramName1" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(fileCNC1) & TZ.Chars(0) & " />")

        wo.WriteLine("<param name=" & TZ.Chars(0) & "CncProgramName2" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(fileCNC2) & TZ.Chars(0) & " />")

        wo.WriteLine("<param name=" & TZ.Chars(0) & "CncProgramName3" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(fileCNC3) & TZ.Chars(0) & " />")

        ' Parts carry the one-based number of their cabinet, which ties them to the OrderItem
        ' entity written by writePosition.
        wo.WriteLine("<param name=" & TZ.Chars(0) & "OrderItemNumber" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cabID + 1 & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "ArticleNumber" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "ArticleDescription" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(cabParameterList(cabID).cabPartList(partID).partListArray(1)) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "ArticleGroup" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Quantity" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cabParameterList(cabID).cabAmount & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "QuantityUnit" & TZ.Chars(0) & " value=" & TZ.Chars(0) & "pcs" & TZ.Chars(0) & " />")
        ' Slots 2, 3 and 4 supply length, width and thickness, each passed through
        ' valFromStringAsString with argument 1.
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Length" & TZ.Chars(0) & " value=" & TZ.Chars(0) & valFromStringAsString(cabParameterList(cabID).cabPartList(partID).partListArray(2), 1) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Width" & TZ.Chars(0) & " value=" & TZ.Chars(0) & valFromStringAsString(cabParameterList(cabID).cabPartList(partID).partListArray(3), 1) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Thickness" & TZ.Chars(0) & " value=" & TZ.Chars(0) & valFromStringAsString(cabParameterList(cabID).cabPartList(partID).partListArray(4), 1) & TZ.Chars(0) & " />")

        wo.WriteLine("<param name=" & TZ.Chars(0) & "Grain" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cabParameterList(cabID).cabPartList(partID).partListArray(61) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "Material" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(cabParameterList(cabID).cabPartList(partID).partListArray(5)) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "EdgeFront" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(cabParameterList(cabID).cabPartList(partID).partListArray(6)) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "EdgeRight" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(cabParameterList(cabID).cabPartList(partID).partListArray(9)) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "EdgeBack" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(cabParameterList(cabID).cabPartList(partID).partListArray(12)) & TZ.Chars(0) & " />")
        wo.WriteLine("<param name=" & TZ.Chars(0) & "EdgeLeft" & TZ.Chars(0) & " value=" & TZ.Chars(0) & SecurityElement.Escape(cabParameterList(cabID).cabPartList(partID).partListArray(15)) & TZ.Chars(0) & " />")
        ' The four edge slots are concatenated and only their total length is tested. Edges "A",
        ' "B", "C" and empty give 3 characters and the empty pattern ":::". Any total above 3
        ' gives the fixed full pattern, whichever sides actually carry edges.
        If (cabParameterList(cabID).cabPartList(partID).partListArray(6) & cabParameterList(cabID).cabPartList(partID).partListArray(9) & cabParameterList(cabID).cabPartList(partID).partListArray(12) & cabParameterList(cabID).cabPartList(partID).partListArray(15)).Length > 3 Then
            wo.WriteLine("<param name=" & TZ.Chars(0) & "EdgeDiagramm" & TZ.Chars(0) & " value=" & TZ.Chars(0) & "011:011:011:011" & TZ.Chars(0) & " />")
        Else
            wo.WriteLine("<param name=" & TZ.Chars(0) & "EdgeDiagramm" & TZ.Chars(0) & " value=" & TZ.Chars(0) & ":::" & TZ.Chars(0) & " />")
        End If

        wo.WriteLine("</properties>")
        wo.WriteLine("<images>")
        wo.WriteLine("<image>")


        ' Each CNC file that exists on disk is listed as an image. A path containing no backslash
        ' is still listed but is not copied.
        If cabParameterList(cabID).cabPartList(partID).partListArray(32) <> "" And File.Exists(cabParameterList(cabID).cabPartList(partID).partListArray(32)) Then

            Dim newStr() As String = Split(cabParameterList(cabID).cabPartList(partID).partListArray(32), "\")
            Dim newDir As String = ""

            If newStr.Length > 1 Then

                newDir = newStr(0)
                For cc As Integer = 1 To newStr.Length - 2
                    newDir = newDir & "\" & newStr(cc)
                Next

                ' The copy reads from the full source path. newDir is rebuilt above but not used
                ' for the copy.
                FileCopy(cabParameterList(cabID).cabPartList(partID).partListArray(32), dirImage & "\" & newStr.Last)

            End If

            wo.WriteLine("<properties>")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "Category" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cncExt & TZ.Chars(0) & " />")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "Description" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cncExt & TZ.Chars(0) & " />")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "OriginalFileName" & TZ.Chars(0) & " value=" & TZ.Chars(0) & newStr.Last & TZ.Chars(0) & " />")
            ' The link is built from nameImagesDir, strDir and the file name, not from the
            ' absolute dirImage path.
            wo.WriteLine("<param name=" & TZ.Chars(0) & "ImageLinkBinary" & TZ.Chars(0) & " value=" & TZ.Chars(0) & nameImagesDir & strDir & newStr.Last & TZ.Chars(0) & " />")
            wo.WriteLine("</properties>")

            mprFlag = True

        End If

        If cabParameterList(cabID).cabPartList(partID).partListArray(33) <> "" And File.Exists(cabParameterList(cabID).cabPartList(partID).partListArray(33)) Then

            Dim newStr() As String = Split(cabParameterList(cabID).cabPartList(partID).partListArray(33), "\")
            Dim newDir As String = ""

            If newStr.Length > 1 Then

                newDir = newStr(0)
                For cc As Integer = 1 To newStr.Length - 2
                    newDir = newDir & "\" & newStr(cc)
                Next

                FileCopy(cabParameterList(cabID).cabPartList(partID).partListArray(33), dirImage & "\" & newStr.Last)

            End If

            wo.WriteLine("<properties>")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "Category" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cncExt & TZ.Chars(0) & " />")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "Description" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cncExt & TZ.Chars(0) & " />")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "OriginalFileName" & TZ.Chars(0) & " value=" & TZ.Chars(0) & newStr.Last & TZ.Chars(0) & " />")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "ImageLinkBinary" & TZ.Chars(0) & " value=" & TZ.Chars(0) & nameImagesDir & strDir & newStr.Last & TZ.Chars(0) & " />")
            wo.WriteLine("</properties>")

            mprFlag = True

        End If

        If cabParameterList(cabID).cabPartList(partID).partListArray(34) <> "" And File.Exists(cabParameterList(cabID).cabPartList(partID).partListArray(34)) Then


            Dim newStr() As String = Split(cabParameterList(cabID).cabPartList(partID).partListArray(34), "\")
            Dim newDir As String = ""

            If newStr.Length > 1 Then

                newDir = newStr(0)
                For cc As Integer = 1 To newStr.Length - 2
                    newDir = newDir & "\" & newStr(cc)
                Next

                FileCopy(cabParameterList(cabID).cabPartList(partID).partListArray(34), dirImage & "\" & newStr.Last)

            End If

            wo.WriteLine("<properties>")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "Category" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cncExt & TZ.Chars(0) & " />")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "Description" & TZ.Chars(0) & " value=" & TZ.Chars(0) & cncExt & TZ.Chars(0) & " />")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "OriginalFileName" & TZ.Chars(0) & " value=" & TZ.Chars(0) & newStr.Last & TZ.Chars(0) & " />")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "ImageLinkBinary" & TZ.Chars(0) & " value=" & TZ.Chars(0) & nameImagesDir & strDir & newStr.Last & TZ.Chars(0) & " />")
            wo.WriteLine("</properties>")

            mprFlag = True

        End If

        ' When no CNC file was found, a placeholder properties block still gives the image element
        ' content.
        If mprFlag = False Then
            wo.WriteLine("<properties>")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "Category" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "Description" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "OriginalFileName" & TZ.Chars(0) & " value=" & TZ.Chars(0) & TZ.Chars(0) & " />")
            wo.WriteLine("<param name=" & TZ.Chars(0) & "ImageLinkBinary" & TZ.Chars(0) & " value=" & TZ.Chars(0) & nameImagesDir & strDir & TZ.Chars(0) & " />")
            wo.WriteLine("</properties>")
        End If

        ' Unlike writePosition, this method closes the part's own entity and entities, so part
        ' entities never contain nested entities.
        wo.WriteLine("</image>")
        wo.WriteLine("</images>")
        wo.WriteLine("</entity>")
        wo.WriteLine("</entities>")

    End Sub

    ''' <summary>
    ''' Runs the full export. It sets the shared run identifier, saves a screenshot, calls writeCNC
    ''' with the front closed, writes the XML for every cabinet and qualifying part, zips the output
    ''' folder, and restores the front state.
    ''' </summary>
    Public Sub exportAllCabParts(ByVal saveFileName As String)

        ' Must run first, because the screenshot and all XML output rely on the dirStr and writer
        ' it sets up.
        openXMLFile(saveFileName)

        Dim openFrontOld As Boolean
        ' Milliseconds since the Unix epoch in UTC give a run identifier. Through idTimerStr it
        ' names the screenshot and prefixes every part barcode and CNC identifier.
        Dim idTimer As Long = (Now.ToUniversalTime - New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalMilliseconds
        idTimerStr = idTimer.ToString
        screenFileName = idTimerStr & ".jpg"

        'a das bild erzeugen
        Dim img As Image = TelteDex2017.Model1.RenderToBitmap(New Size(TelteDex2017.Model1.Width * 4, TelteDex2017.Model1.Height * 4))
        ' The model is rendered at four times its width and height and saved as JPEG into dirStr,
        ' so it ends up in the archive next to project.xml.
        img.Save((dirStr & "\" & screenFileName).Replace("\"c, Path.DirectorySeparatorChar), Imaging.ImageFormat.Jpeg)

        ' The current openFront value is saved, then turned off with a redraw before writeCNC is
        ' called. It is restored after the archive is written.
        openFrontOld = openFront
        If openFront = True Then
            openFront = False
            TelteDex2017.drawCabinetLocal(0)
        End If

        TelteDex2017.writeCNC()

        'write Start of XML

        writeStartOfXMLFile()

        ' The upper bound maxCab is inclusive. writePosition skips bad indices, but the inner loop
        ' indexes cabParameterList directly, so maxCab must not exceed its last index.
        For cabID As Integer = 0 To maxCab

            writePosition(cabID)

            For partID As Integer = 0 To cabParameterList(cabID).cabPartList.Count - 1
                ' Only parts not named CA, CI or "Rollladen---", with a type from 1 to 998 and all
                ' three lengths positive, are exported; a part with lengthZprop 0 is skipped.
                If cabParameterList(cabID).cabPartList(partID).partName <> "CA" And cabParameterList(cabID).cabPartList(partID).partName <> "CI" And cabParameterList(cabID).cabPartList(partID).partName <> "Rollladen---" And cabParameterList(cabID).cabPartList(partID).partType > 0 And cabParameterList(cabID).cabPartList(partID).partType < 999 And cabParameterList(cabID).cabPartList(partID).lengthXprop > 0 And cabParameterList(cabID).cabPartList(partID).lengthYprop > 0 And cabParameterList(cabID).cabPartList(partID).lengthZprop > 0 Then
                    writeTeilCabParts(cabID, partID)
                End If
            Next partID

            writePositionEnd(cabID)

        Next cabID

        writeEndOfXMLFile()
        ' The writer is closed before the folder is listed and zipped, so the archive receives the
        ' complete, flushed project.xml.
        closeXMLFile()

        ' The file list is taken before the package is opened, so the new zip file is not among
        ' the entries. GetFiles with this pattern does not search subfolders.
        Dim fileEntries As String() = Directory.GetFiles(dirStr, "*.*")

        Dim zipPackage As Package = System.IO.Packaging.Package.Open(fileStr, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite)

        For Each fileName As String In fileEntries
            AddToArchive(zipPackage, fileName)
        Next fileName

        ' Closing the package writes the archive to disk.
        zipPackage.Close()

        ' Restores the front and redraws with noRecalcPartlist set, then clears the flag again, so
        ' the flag is raised only around this redraw.
        If openFrontOld = True Then
            openFront = True
            TelteDex2017.noRecalcPartlist = True
            TelteDex2017.drawCabinetLocal(0)
            TelteDex2017.noRecalcPartlist = False
        End If

    End Sub

End Module
