' Writes a cabinet project as an XML file with a rendered JPEG preview embedded in base64. For
' every cabinet it writes the boards and fittings from cabParameterList, and fills placeholders in
' each board's CNC program files. exportAllCabParts drives the whole export in a fixed order.
' openXMLFile must run first because it sets dirStr and opens the shared writer wo. The writers
' then produce header, cabinets, boards, fittings and footer, and closeXMLFile runs last. The
' counter idPart is shared by boards and fittings and is reset per cabinet.
Imports System.Text
Imports System.Drawing.Imaging
Imports System.IO

Module exportTriviso_XML

  ''' <summary>
  ''' Underlying stream for wo; both are opened in openXMLFile and closed in closeXMLFile.
  ''' </summary>
  Private fso As System.IO.FileStream
  Private wo As System.IO.StreamWriter
  Private TZ As String = ""","""
  Private dirStr As String = ""
  Private fileStr As String = ""
  Private nameImagesDir As String = ""
  Private strDir As String = ""
  ''' <summary>
  ''' Folder built in openXMLFile by appending strDir and nameImagesDir to dirStr.
  ''' </summary>
  Private dirImage As String
  Private screenFileName As String
  Private openFrontOld As Boolean
  ''' <summary>
  ''' Running id for board and fitting elements; writePosition resets it, and each board or fitting
  ''' raises it by one before writing.
  ''' </summary>
  Private idPart As Integer = 0

  ''' <summary>
  ''' Deletes any existing target and derives a working folder named after the XML file. For
  ''' example, "C:/exp/job.xml" gives dirStr "C:\exp\job" and fileStr "C:\exp\job\job.zip". The XML
  ''' itself is still written at saveFile.
  ''' </summary>
  Public Sub openXMLFile(ByVal saveFile As String)
    If File.Exists(saveFile) Then Kill(saveFile)

    Dim allFileStr() As String = Split(Replace(saveFile, "/", "\"), "\")
    ' A bare name with no folder part opens no stream, so wo keeps whatever it held before.
    If allFileStr.Length > 1 Then
      dirStr = allFileStr(0)
      For i = 1 To allFileStr.Length - 2
        dirStr = dirStr & "\" & allFileStr(i)
      Next

      dirStr = dirStr & "\" & Replace(allFileStr(allFileStr.Length - 1), ".xml", "")
      fileStr = dirStr & "\" & Replace(allFileStr(allFileStr.Length - 1), ".xml", ".zip")

      dirImage = dirStr & strDir & nameImagesDir

      If Not Directory.Exists(dirStr) Then MkDir(dirStr)
      If Not Directory.Exists(dirImage) Then MkDir(dirImage)
      If File.Exists(fileStr) Then Kill(fileStr)

      fso = New FileStream(saveFile, System.IO.FileMode.Create, System.IO.FileAccess.Write)
      wo = New StreamWriter(fso, System.Text.Encoding.UTF8)
    End If
  End Sub

  ''' <summary>
  ''' wo is closed before fso so buffered text reaches the stream first.
  ''' </summary>
  Public Sub closeXMLFile()
    wo.Close()
    fso.Close()
  End Sub

  ''' <summary>
  ''' Writes the project header and leaves the cabinets element open; writeEndOfXMLFile closes it.
  ''' </summary>
  Public Sub writeStartOfXMLFile(ByVal imageBase64Str As String)
    Dim projectInfoStr As String = nameProjectInfoStr
    Dim projectCustomerStr As String = nameProjectCustomerStr
    Dim projectNumberStr As String = nameProjectStr
    Dim monthNow As String = Now.Month
    Dim dayNow As String = Now.Day

    ' Pads to two digits, e.g. month 3 becomes "03".
    If monthNow.Length = 1 Then monthNow = "0" & monthNow
    If dayNow.Length = 1 Then dayNow = "0" & dayNow

    Dim timeStr As String = Now.Year & "-" & monthNow & "-" & dayNow & "T" & "00:00:00.0000000Z"
    Dim timeStopStr As String = Now.Year & "-" & monthNow & "-" & dayNow & "T" & "00:00:00.0000000Z"

    wo.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
    wo.WriteLine($"<project Version=""1"" CAD=""1"" >")
    wo.WriteLine($"<files>")
    wo.WriteLine($"<file category=""ProjectImage"" fileType=""base64"" imgType=""image/jpeg"">" & imageBase64Str & "</file>")
    wo.WriteLine($"</files>")
    wo.WriteLine($"<properties>")
    wo.WriteLine($"<param name=""CustomerName"">" & projectCustomerStr & "</param>")
    wo.WriteLine($"<param name=""ProjectName"">" & projectInfoStr & "</param>")
    wo.WriteLine($"<param name=""ProjectNumber"">" & projectNumberStr & "</param>")
    wo.WriteLine($"<param name=""Address""></param>")
    wo.WriteLine($"</properties>")
    wo.WriteLine($"<cabinets>")
  End Sub

  Public Sub writeEndOfXMLFile()
    wo.WriteLine("</cabinets>")
    wo.WriteLine("</project>")
  End Sub

  ''' <summary>
  ''' Opens a cabinet element with its properties; writePositionEnd must close it after the boards
  ''' and fittings sections.
  ''' </summary>
  Public Sub writePosition(cabID As Integer)
    ' An index outside the list writes nothing.
    If cabID > cabParameterList.Count - 1 Or cabID < 0 Then Exit Sub
    Dim nameStr As String = cabParameterList(cabID).cabName & "_" & cabID + 1
    If cabParameterList(cabID).cabName = "" Then nameStr = "Korpus" & cabID + 1

    ' The XML id is one-based, so cabinet index 0 is written as id 1.
    wo.WriteLine($"<cabinet id=""{cabID + 1}"">")
    wo.WriteLine($"<properties>")
    wo.WriteLine($"<param name=""Article"">" & cabParameterList(cabID).cabName & "</param>")
    wo.WriteLine($"<param name=""Description"">" & cabParameterList(cabID).cabName & "</param>")
    wo.WriteLine($"<param name=""Quantity"">" & cabParameterList(cabID).cabAmount & "</param>")
    ' Decimal commas become points, e.g. "600,5" becomes "600.5". The XML Length takes the cabinet
    ' width and Width takes its height.
    wo.WriteLine($"<param name=""Length"">" & Replace(cabParameterList(cabID).cabParaWidthprop, ",", ".") & "</param>")
    wo.WriteLine($"<param name=""Width"">" & Replace(cabParameterList(cabID).cabParaHeightprop, ",", ".") & "</param>")
    wo.WriteLine($"<param name=""Depth"">" & Replace(cabParameterList(cabID).cabParaDepthprop, ",", ".") & "</param>")
    wo.WriteLine($"</properties>")

    ' Restarting here numbers boards and fittings from 1 in each cabinet. For example, three
    ' boards get ids 1 to 3 and the first fitting gets 4.
    idPart = 0
  End Sub

  Public Sub writeBoardsStart()
    wo.WriteLine($"<boards>")
  End Sub

  Public Sub writeBoardsEnd()
    wo.WriteLine($"</boards>")
  End Sub

  Public Sub writeFittingsStart()
    wo.WriteLine($"<fittings>")
  End Sub

  Public Sub writeFittingsEnd()
    wo.WriteLine($"</fittings>")
  End Sub

  Public Sub writePositionEnd(cabID As Integer)
    If cabID > cabParameterList.Count - 1 Or cabID < 0 Then Exit Sub
    Dim nameStr As String = cabParameterList(cabID).cabName & "_" & cabID + 1
    If cabParameterList(cabID).cabName = "" Then nameStr = "Korpus" & cabID + 1

    wo.WriteLine($"</cabinet>")
  End Sub

  ''' <summary>
  ''' Writes one board element. First it prepares up to three CNC program files, whose paths are
  ''' held in slots 32 to 34 of the part's array.
  ''' </summary>
  Public Sub writeTeilCabParts(cabID As Integer, partID As Integer)
    ' Counts the filled program slots first, because every program file receives the total count.
    Dim bohrungOben As Integer = 0

    If cabParameterList(cabID).cabPartList(partID).partListArray(32) IsNot Nothing And _
      cabParameterList(cabID).cabPartList(partID).partListArray(32) <> "" Then
      Dim dateString = Split(cabParameterList(cabID).cabPartList(partID).partListArray(32), "\").Last
      bohrungOben += 1
    End If

    If cabParameterList(cabID).cabPartList(partID).partListArray(33) IsNot Nothing And _
      cabParameterList(cabID).cabPartList(partID).partListArray(33) <> "" Then
      Dim dateString = Split(cabParameterList(cabID).cabPartList(partID).partListArray(33), "\").Last
      bohrungOben += 1
    End If

    If cabParameterList(cabID).cabPartList(partID).partListArray(34) IsNot Nothing And _
      cabParameterList(cabID).cabPartList(partID).partListArray(34) <> "" Then
      Dim dateString = Split(cabParameterList(cabID).cabPartList(partID).partListArray(34), "\").Last
      bohrungOben += 1
    End If

    If cabParameterList(cabID).cabPartList(partID).partListArray(32) IsNot Nothing And _
       cabParameterList(cabID).cabPartList(partID).partListArray(32) <> "" Then
      ' Each program gets the ID idTimerStr plus "_" plus slot 36, its slot number, and the count.
      ' For example, if slots 32 and 34 are filled, they get numbers "1" and "3", and both get
      ' count "2". idTimerStr must already be set by exportAllCabParts.
      replaceVarInFile(cabParameterList(cabID).cabPartList(partID).partListArray(32), {"$IDHOMAG$", "$MPRNUMBER$", "$MPRCOUNT$"}, {idTimerStr & "_" & cabParameterList(cabID).cabPartList(partID).partListArray(36), "1", bohrungOben.ToString})
    End If

    If cabParameterList(cabID).cabPartList(partID).partListArray(33) IsNot Nothing And _
       cabParameterList(cabID).cabPartList(partID).partListArray(33) <> "" Then
      replaceVarInFile(cabParameterList(cabID).cabPartList(partID).partListArray(33), {"$IDHOMAG$", "$MPRNUMBER$", "$MPRCOUNT$"}, {idTimerStr & "_" & cabParameterList(cabID).cabPartList(partID).partListArray(36), "2", bohrungOben.ToString})
    End If

    If cabParameterList(cabID).cabPartList(partID).partListArray(34) IsNot Nothing And _
       cabParameterList(cabID).cabPartList(partID).partListArray(34) <> "" Then
      replaceVarInFile(cabParameterList(cabID).cabPartList(partID).partListArray(34), {"$IDHOMAG$", "$MPRNUMBER$", "$MPRCOUNT$"}, {idTimerStr & "_" & cabParameterList(cabID).cabPartList(partID).partListArray(36), "3", bohrungOben.ToString})
    End If

    idPart += 1

    ' idPart is raised before use, so the first board of a cabinet gets id 1.
    wo.WriteLine($"<board id=""{idPart}"">")
    wo.WriteLine($"<properties>")
    ' Length and Width come from slots 46 and 47, while the finish sizes come from slots 2 and 3.
    ' Thickness and FinishThickness both use slot 4.
    wo.WriteLine($"<param name=""Number"">" & cabParameterList(cabID).cabPartList(partID).partListArray(36) & "</param>") 'Unique item ID (can be equal to the value in attribute id of xml tag board)
    wo.WriteLine($"<param name=""Type"">" & cabParameterList(cabID).cabPartList(partID).partListArray(1) & "</param>")
    wo.WriteLine($"<param name=""WorkpieceType"">" & cabParameterList(cabID).cabPartList(partID).partListArray(1) & "</param>")
    wo.WriteLine($"<param name=""Description"">" & cabParameterList(cabID).cabPartList(partID).partListArray(1) & "</param>")
    wo.WriteLine($"<param name=""Quantity"">" & cabParameterList(cabID).cabPartList(partID).partListArray(0) & "</param>")
    wo.WriteLine($"<param name=""Length"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(46), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""Width"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(47), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""Thickness"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(4), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""FinishLength"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(2), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""FinishWidth"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(3), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""FinishThickness"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(4), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""Rotation"">" & cabParameterList(cabID).cabPartList(partID).partListArray(61) & "</param>")
    wo.WriteLine($"<param name=""MaterialPanel"">" & cabParameterList(cabID).cabPartList(partID).partListArray(5) & "</param>")
    wo.WriteLine($"<param name=""Comments"">" & cabParameterList(cabID).cabPartList(partID).partListArray(106) & "</param>")
    ' All three program paths are written even when empty, giving empty param elements.
    wo.WriteLine($"<param name=""CNCProgramFullPath"" index=""1"">" & cabParameterList(cabID).cabPartList(partID).partListArray(32) & "</param>")
    wo.WriteLine($"<param name=""CNCProgramFullPath"" index=""2"">" & cabParameterList(cabID).cabPartList(partID).partListArray(33) & "</param>")
    wo.WriteLine($"<param name=""CNCProgramFullPath"" index=""3"">" & cabParameterList(cabID).cabPartList(partID).partListArray(34) & "</param>")
    wo.WriteLine($"<param name=""EdgeFront"">" & cabParameterList(cabID).cabPartList(partID).partListArray(6) & "</param>")
    ' Each edge's thickness and finish thickness both come from the same slot (7, 10, 13, 16).
    wo.WriteLine($"<param name=""EdgeFrontThickness"" unit=""mm"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(7), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""EdgeFrontFinishThickness"" unit=""mm"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(7), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""EdgeRight"">" & cabParameterList(cabID).cabPartList(partID).partListArray(9) & "</param>")
    wo.WriteLine($"<param name=""EdgeRightThickness"" unit=""mm"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(10), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""EdgeRightFinishThickness"" unit=""mm"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(10), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""EdgeBack"">" & cabParameterList(cabID).cabPartList(partID).partListArray(12) & "</param>")
    wo.WriteLine($"<param name=""EdgeBackThickness"" unit=""mm"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(13), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""EdgeBackFinishThickness"" unit=""mm"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(13), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""EdgeLeft"">" & cabParameterList(cabID).cabPartList(partID).partListArray(15) & "</param>")
    wo.WriteLine($"<param name=""EdgeLeftThickness"" unit=""mm"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(16), ",", ".") & "</param>")
    wo.WriteLine($"<param name=""EdgeLeftFinishThickness"" unit=""mm"">" & Replace(cabParameterList(cabID).cabPartList(partID).partListArray(16), ",", ".") & "</param>")

    Dim allEdgeNames As String = cabParameterList(cabID).cabPartList(partID).partListArray(6) & cabParameterList(cabID).cabPartList(partID).partListArray(9) & cabParameterList(cabID).cabPartList(partID).partListArray(12) & cabParameterList(cabID).cabPartList(partID).partListArray(15)
    Dim frontEdgeStr As String = ""
    Dim backEdgeStr As String = ""
    Dim rightEdgeStr As String = ""
    Dim leftEdgeStr As String = ""

    ' Each edge part is "011" when its thickness parses above zero and stays empty otherwise.
    ' leftEdgeStr follows slot 10 and rightEdgeStr follows slot 16.
    If valFromString(cabParameterList(cabID).cabPartList(partID).partListArray(7)) > 0 Then
      frontEdgeStr = "011"
    End If
    If valFromString(cabParameterList(cabID).cabPartList(partID).partListArray(10)) > 0 Then
      leftEdgeStr = "011"
    End If
    If valFromString(cabParameterList(cabID).cabPartList(partID).partListArray(13)) > 0 Then
      backEdgeStr = "011"
    End If
    If valFromString(cabParameterList(cabID).cabPartList(partID).partListArray(16)) > 0 Then
      rightEdgeStr = "011"
    End If

    ' Order is front:back:right:left. For example, an edge only at slot 7 gives "011:::".
    wo.WriteLine($"<param name=""EdgeDiagram"">" & frontEdgeStr & ":" & backEdgeStr & ":" & rightEdgeStr & ":" & leftEdgeStr & "</param>")

    wo.WriteLine($"</properties>")
    wo.WriteLine($"</board>")
  End Sub

  ''' <summary>
  ''' Writes one fitting element using the cabinet name as its position. It shares idPart with the
  ''' boards, so its ids continue after the board ids of the cabinet.
  ''' </summary>
  Public Sub writeTeilCabFittings(cabID As Integer, partID As Integer)
    idPart += 1

    wo.WriteLine($"<fitting id=""{idPart}"">")

    wo.WriteLine($"<properties>")
    wo.WriteLine($"<param name=""Position"">" & cabParameterList(cabID).cabName & "</param>")
    wo.WriteLine($"<param name=""Category"">" & cabParameterList(cabID).cabPartList(partID).partListArray(1) & "</param>")
    wo.WriteLine($"<param name=""Article"">" & cabParameterList(cabID).cabPartList(partID).partListArray(1) & "</param>")
    wo.WriteLine($"<param name=""Description"">" & cabParameterList(cabID).cabPartList(partID).partListArray(1) & "</param>")
    wo.WriteLine($"<param name=""Supplier""></param>")
    wo.WriteLine($"<param name=""Quantity"" unit=""pcs"">" & cabParameterList(cabID).cabPartList(partID).partListArray(0) & "</param>")
    wo.WriteLine($"</properties>")
    wo.WriteLine($"</fitting>")
  End Sub

  ''' <summary>
  ''' Runs the full export. It opens the file, renders a preview into dirStr, stamps CNC IDs, writes
  ''' the CNC data, writes the XML and restores the view and front state.
  ''' </summary>
  Public Sub exportAllCabParts(saveFileName As String)
    ' Must run first, since the screenshot path below uses the dirStr set here.
    openXMLFile(saveFileName)
    Dim widthOld, heigthOld As Double
    Dim openFrontLocal As Boolean

    widthOld = TelteDex2017.Model1.Width
    heigthOld = TelteDex2017.Model1.Height

    ' Shrinks the view to width 256 while keeping its aspect ratio. For example, 1024x768 gives an
    ' aspect of 1.333 and a new height of 192.
    Dim aspect As Double = widthOld / heigthOld
    Dim newWidth As Double = 256
    Dim newHeight As Double = newWidth / aspect

    TelteDex2017.Model1.Width = newWidth
    TelteDex2017.Model1.Height = newHeight
    TelteDex2017.Model1.Refresh()

    ' Milliseconds since 1970-01-01 UTC, made unique per export. The value is used for the
    ' screenshot name and for the CNC program IDs in writeTeilCabParts.
    Dim idTimer As Date = Microsoft.VisualBasic.DateAndTime.Now
    idTimer = idTimer.ToUniversalTime()
    '== 1.1.1970 00:00:00 "UTC"
    Dim idTimerMs As Long = idTimer.Subtract(New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalMilliseconds
    idTimerStr = idTimerMs.ToString

    screenFileName = idTimerStr & ".jpg"

    ' Renders at four times the reduced size, e.g. 1024x768 for a 256x192 view, and saves it as a
    ' JPEG in dirStr.
    TelteDex2017.Model1.RenderToBitmap(New System.Drawing.Size(TelteDex2017.Model1.Width * 4, TelteDex2017.Model1.Height * 4)).Save((dirStr & "\" & screenFileName).Replace("\"c, Path.DirectorySeparatorChar), ImageFormat.Jpeg)

    Dim imageArray As Byte() = IO.File.ReadAllBytes(dirStr & "\" & screenFileName)
    Dim imageBase64Str As String = System.Convert.ToBase64String(imageArray)

    ' Open-front mode is switched off and cabinet 0 redrawn before writeCNC. Its original value is
    ' kept so it can be restored after the export.
    openFrontLocal = openFront

    If openFrontLocal = True Then
      openFront = False
      TelteDex2017.drawCabinetLocal(0)
    End If

    TelteDex2017.writeCNC()

    writeStartOfXMLFile(imageBase64Str)

    ' The view size is restored only after the preview has been taken.
    TelteDex2017.Model1.Width = widthOld
    TelteDex2017.Model1.Height = heigthOld
    TelteDex2017.Model1.Refresh()

    ' Cabinet indexes run from 0 up to maxCab inclusive. Each cabinet gets a boards section, then
    ' a fittings section.
    For cabID = 0 To maxCab
      writePosition(cabID)

      writeBoardsStart()
      For partID = 0 To cabParameterList(cabID).cabPartList.Count - 1
        ' A board must not be named CA, CI or Rollladen---, must have a type from 1 to 998, and
        ' must have all three lengths above zero.
        If cabParameterList(cabID).cabPartList(partID).partName <> "CA" And
         cabParameterList(cabID).cabPartList(partID).partName <> "CI" And
         cabParameterList(cabID).cabPartList(partID).partName <> "Rollladen---" And
         cabParameterList(cabID).cabPartList(partID).partType > 0 And cabParameterList(cabID).cabPartList(partID).partType < 999 And
         cabParameterList(cabID).cabPartList(partID).lengthXprop > 0 And
         cabParameterList(cabID).cabPartList(partID).lengthYprop > 0 And
         cabParameterList(cabID).cabPartList(partID).lengthZprop > 0 Then
          writeTeilCabParts(cabID, partID)
        ElseIf cabParameterList(cabID).cabPartList(partID).partName <> "CA" And
          cabParameterList(cabID).cabPartList(partID).partName <> "CI" And
          cabParameterList(cabID).cabPartList(partID).partName <> "Rollladen---" And
          cabParameterList(cabID).cabPartList(partID).partType > 990 Then
        End If
      Next
      writeBoardsEnd()

      writeFittingsStart()
      For partID = 0 To cabParameterList(cabID).cabPartList.Count - 1
        ' The board rule is tested first with an empty branch, so parts already written as boards
        ' are skipped. For example, type 995 with all lengths positive is a board. Type 995 with a
        ' zero length, or any type from 999 up, becomes a fitting.
        If cabParameterList(cabID).cabPartList(partID).partName <> "CA" And
         cabParameterList(cabID).cabPartList(partID).partName <> "CI" And
        cabParameterList(cabID).cabPartList(partID).partName <> "Rollladen---" And
        cabParameterList(cabID).cabPartList(partID).partType > 0 And cabParameterList(cabID).cabPartList(partID).partType < 999 And
         cabParameterList(cabID).cabPartList(partID).lengthXprop > 0 And
         cabParameterList(cabID).cabPartList(partID).lengthYprop > 0 And
         cabParameterList(cabID).cabPartList(partID).lengthZprop > 0 Then
        ElseIf cabParameterList(cabID).cabPartList(partID).partName <> "CA" And
          cabParameterList(cabID).cabPartList(partID).partName <> "CI" And
          cabParameterList(cabID).cabPartList(partID).partName <> "Rollladen---" And
          cabParameterList(cabID).cabPartList(partID).partType > 990 Then
          writeTeilCabFittings(cabID, partID)
        End If
      Next
      writeFittingsEnd()

      writePositionEnd(cabID)
    Next

    writeEndOfXMLFile()
    closeXMLFile()

    ' Restores open-front mode and redraws. noRecalcPartlist is held true during the redraw and
    ' reset to false afterwards.
    If openFrontLocal = True Then
      openFront = True
      TelteDex2017.noRecalcPartlist = True
      TelteDex2017.drawCabinetLocal(0)
      TelteDex2017.noRecalcPartlist = False
    End If

    ' Confirms the export by showing the file name.
    MsgBox(saveFileName & vbCrLf & "exportiert")
  End Sub

End Module
