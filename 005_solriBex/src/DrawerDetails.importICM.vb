' Reads an ICM part file line by line as plain text, picks out drill operations and turns them
' into hole records in the shared currentDrawer list. Within importICM, flags such as partActive,
' operationsActive and operationActive track which XML-like element the reader is inside. Each
' closing operation tag that carries wgid reference 1 buffers one hole, and each closing
' operations tag copies the buffer into currentDrawer. The list-box handler later reads
' currentDrawer by index to fill the edit boxes, so it shows imported holes only after importICM
' has filled the list. Button1 shows or hides the hole list.
Imports System.IO
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Labels
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Tubage
Imports System.Collections.Generic
Imports DevComponents.DotNetBar

Imports System.Net.Sockets
Imports System.Text
Imports Newtonsoft.Json.Linq

Partial Public Class DrawerDetails

    Inherits Form

    ''' <summary>
    ''' Tag and attribute matching is textual, so each element and attribute must be on its own line
    ''' and start with the exact prefix tested below.
    ''' </summary>
    Public Sub importICM(ByVal fileName As String)
        Dim srICM As StreamReader

        Dim newDXF As FileStream
        Dim swDXF As StreamWriter
        ' Encoding.Default reads with the system ANSI code page.
        srICM = New StreamReader(fileName, System.Text.Encoding.Default)
        ' Append mode keeps any existing temp.dxf content and creates the file if it does not
        ' exist.
        newDXF = New FileStream(Application.StartupPath & "\temp.dxf", FileMode.Append, FileAccess.Write)
        swDXF = New StreamWriter(newDXF, System.Text.Encoding.Default)

        ' Hole values below carry over from one operation to the next until a later line
        ' overwrites them.
        Dim operationsActive As Boolean = False
        Dim operationActive As Boolean = False
        Dim operationReference As Integer = -1
        Dim holePositionX As Double = 0
        Dim holePositionY As Double = 0
        Dim holePositionZ As Double = 0

        Dim holeOreintierungX As Double = 0
        Dim holeOreintierungY As Double = 0
        Dim holeOreintierungZ As Double = 0

        Dim holeDepth As Double = 0
        Dim holeDiameter As Double = 0
        Dim partActive As Boolean = False
        Dim sideLeft As Boolean = False
        Dim partName As String = ""
        Dim partLength As Double = 0
        Dim textLine As String = ""
        Dim holes As New List(Of cncHoles)
        Dim posTranform As String = "<transform x="
        Dim dimensions As String = "<dimension width="
        Dim operationDepth As String = "<attribute name=""depth"""
        Dim operationWgid As String = "<attribute name=""wgid"""
        Dim operationDiam As String = "<attribute name=""diameter"""

        ' Clearing first makes the import replace the drawer's holes instead of adding to them.
        currentDrawer.Clear()

        ' maxHeight starts high and is lowered to the smallest hole Z, while minHeight starts low
        ' and is raised to the largest, so their midpoint is available when holes are copied.
        Dim maxHeight As Double = 99999
        Dim minHeight As Double = -99999
        Do Until srICM.EndOfStream
            textLine = Trim(srICM.ReadLine)
            If textLine.StartsWith("<part id") Then
                partActive = True
                ' Skipping past type=" keeps the rest of the line, including the closing quote, so
                ' later tests use Contains or StartsWith rather than equality.
                partName = Mid(textLine, InStr(textLine, "type=") + 6)

                ' sideLeft is never set back to False in this loop, so once a left side is seen it
                ' also affects door holes of later parts.
                If partName.ToUpper.Contains("SIDE LEFT") Then
                    sideLeft = True
                Else
                    If partName.ToUpper.Contains("DRAWER FILLER") Or Not partName.ToUpper.Contains("DRAWER SIDE") Then
                        Continue Do
                    End If
                End If
            ElseIf textLine.StartsWith("<operations>") Then
                operationsActive = True
            ElseIf textLine.StartsWith("<operation type=""drill") And operationsActive Then
                operationActive = True
            ElseIf textLine.StartsWith(posTranform) And operationActive Then
                ' The offset skips the leading space, the letter, the equals sign and the opening
                ' quote. Val then stops at the closing quote, so x="120.5" gives 120.5.
                holePositionX = Val(Mid(textLine, InStr(textLine, " x=") + 4))
                holePositionY = Val(Mid(textLine, InStr(textLine, " y=") + 4))
                holePositionZ = Val(Mid(textLine, InStr(textLine, " z=") + 4))

                ' The orientation values are used only for drawer sides, where (0, 90, 0) marks a
                ' hole drilled into the end face.
                holeOreintierungX = Val(Mid(textLine, InStr(textLine, " orx=") + 6))
                holeOreintierungY = Val(Mid(textLine, InStr(textLine, " ory=") + 6))
                holeOreintierungZ = Val(Mid(textLine, InStr(textLine, " orz=") + 6))
            ElseIf textLine.StartsWith(dimensions) And partActive Then
                ' width becomes partLength, which later mirrors door holes and folds drawer-side
                ' holes toward the nearer end.
                partLength = Val(Mid(textLine, InStr(textLine, " width=") + 8))
                Dim partDepth As Double = Val(Mid(textLine, InStr(textLine, " depth=") + 8))
                Dim partHeigt As Double = Val(Mid(textLine, InStr(textLine, " height=") + 9))

            ElseIf textLine.StartsWith(operationDepth) And operationActive Then
                holeDepth = Val(Mid(textLine, InStr(textLine, "value=") + 7))
            ElseIf textLine.StartsWith(operationDiam) And operationActive Then
                holeDiameter = Val(Mid(textLine, InStr(textLine, "value=") + 7))
            ElseIf textLine.StartsWith(operationWgid) And operationActive Then
                ' Only reference 1 produces a hole when the operation closes. On a drawer filler,
                ' 10 is added, so wgid 2 or 3 becomes 12 or 13 and is mapped to 1, while any other
                ' wgid is ignored.
                operationReference = CInt(Val(Mid(textLine, InStr(textLine, "value=") + 7)))
                If partName.ToUpper.Contains("DRAWER FILLER") Then
                    operationReference = operationReference + 10
                    If operationReference = 12 Or operationReference = 13 Then
                        operationReference = 1
                    End If
                End If
            ElseIf textLine.StartsWith("</part>") Then
                partActive = False
            ElseIf textLine.StartsWith("</operations>") Then
                ' Closing the operations block moves the buffered holes into currentDrawer and
                ' empties the buffer for the next part.
                operationsActive = False

                For Each hole In holes
                    If Not holes.Last.holeDirection Is Nothing Then
                        currentDrawer.Add(New cncHoles)
                        currentDrawer.Last.holeDirection = New vec3DTC(hole.holeDirection.x, hole.holeDirection.y, hole.holeDirection.z)
                        currentDrawer.Last.holeReferenceID = hole.holeReferenceID
                        currentDrawer.Last.holeType = hole.holeType
                        currentDrawer.Last.holePartDrilled = hole.holePartDrilled
                        currentDrawer.Last.holePosX = hole.holePosX
                        currentDrawer.Last.holePosY = hole.holePosY
                        ' Drawer filler and drawer side holes keep their Z. Other parts are
                        ' shifted by the midpoint of the smallest and largest Z seen so far, for
                        ' example 32 and 160 give 96.
                        If partName.ToUpper.Contains("DRAWER FILLER") Then
                            currentDrawer.Last.holePosZ = hole.holePosZ
                        Else
                            If partName.ToUpper.Contains("DRAWER SIDE") Then
                                currentDrawer.Last.holePosZ = hole.holePosZ
                            Else
                                currentDrawer.Last.holePosZ = hole.holePosZ - (maxHeight + (minHeight - maxHeight) / 2)
                            End If

                        End If

                        currentDrawer.Last.holeDepth = hole.holeDepth
                        currentDrawer.Last.holeDiameter = hole.holeDiameter

                    End If

                Next

                ' Clearing here stops holes from one part being copied again at the next
                ' operations block.
                holes.Clear()
            ElseIf textLine.StartsWith("</operation>") Then
                operationActive = False
                ' Each hole record is filled from the values last parsed for this operation. The
                ' part type decides the drilling direction and which file axis becomes which hole
                ' coordinate.
                If operationReference = 1 Then
                    holes.Add(New cncHoles)
                    ' Side parts are drilled along -X at X = 0, with file Y as hole Y and file X
                    ' as hole Z.
                    If partName.ToUpper.StartsWith("SIDE") Then
                        holes.Last.holeDirection = New vec3DTC(-1, 0, 0)
                        holes.Last.holeReferenceID = 20
                        holes.Last.holeType = 2
                        holes.Last.holePartDrilled = 0
                        holes.Last.holePosX = 0
                        holes.Last.holePosY = holePositionY
                        holes.Last.holePosZ = holePositionX
                        holes.Last.holeDepth = holeDepth
                        holes.Last.holeDiameter = holeDiameter
                    ElseIf partName.ToUpper.StartsWith("DOOR") Then

                        holes.Last.holeDirection = New vec3DTC(0, -1, 0)
                        holes.Last.holeReferenceID = 1
                        holes.Last.holeType = 2
                        holes.Last.holePartDrilled = 0

                        ' On a left side, door holes are measured from the other end, for example
                        ' length 500 and Y 37 give X 463.
                        If sideLeft Then
                            holes.Last.holePosX = partLength - holePositionY
                        Else
                            holes.Last.holePosX = holePositionY
                        End If


                        holes.Last.holePosY = 0
                        holes.Last.holePosZ = holePositionX
                        holes.Last.holeDepth = holeDepth
                        holes.Last.holeDiameter = holeDiameter

                    ElseIf partName.ToUpper.StartsWith("DRAWER FILLER") Then
                        holes.Last.holeDirection = New vec3DTC(0, -1, 0)
                        holes.Last.holeReferenceID = 20
                        holes.Last.holeType = 2
                        holes.Last.holePartDrilled = 0
                        holes.Last.holePosX = holePositionY
                        holes.Last.holePosY = 0
                        holes.Last.holePosZ = holePositionX
                        holes.Last.holeDepth = holeDepth
                        holes.Last.holeDiameter = holeDiameter

                    ElseIf partName.ToUpper.StartsWith("DRAWER SIDE") Then
                        ' An end-face hole on a drawer side is drilled along +X, and its X comes
                        ' from file Z.
                        If holeOreintierungX = 0 And holeOreintierungY = 90 And holeOreintierungZ = 0 Then
                            holes.Last.holeDirection = New vec3DTC(1, 0, 0)
                            holes.Last.holeReferenceID = 23
                            holes.Last.holeType = 2
                            holes.Last.holePartDrilled = 0
                            holes.Last.holePosX = holePositionZ
                            holes.Last.holePosY = 0
                            holes.Last.holePosZ = holePositionY
                            holes.Last.holeDepth = holeDepth
                            holes.Last.holeDiameter = holeDiameter
                        Else

                            holes.Last.holeDirection = New vec3DTC(0, -1, 0)
                            holes.Last.holeReferenceID = 23
                            holes.Last.holeType = 2
                            holes.Last.holePartDrilled = 0

                            ' Face holes are folded onto the nearer end, for example length 450
                            ' and X 418 give 32. This also changes holePositionX for any later
                            ' use.
                            If holePositionX > (partLength - holePositionX) Then
                                holePositionX = partLength - holePositionX
                            End If

                            holes.Last.holePosX = holePositionX
                            holes.Last.holePosY = 0
                            holes.Last.holePosZ = holePositionY
                            holes.Last.holeDepth = holeDepth
                            holes.Last.holeDiameter = holeDiameter
                        End If


                    Else
                        partName = partName

                    End If

                    ' Running extremes of hole Z across the whole import feed the centring offset
                    ' used for other parts.
                    If holes.Last.holePosZ < maxHeight Then
                        maxHeight = holes.Last.holePosZ
                    End If
                    If holes.Last.holePosZ > minHeight Then
                        minHeight = holes.Last.holePosZ
                    End If
                End If


            End If


        Loop

        ' Both readers and writers are released only after the whole file has been read.
        srICM.Dispose()
        srICM = Nothing
        swDXF.Close()
        newDXF.Close()
    End Sub

    Private Sub ButtonItem1_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The flag stops this handler from running again while it is already filling the controls or
    ''' redrawing.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged

        If Not listBoxChangeAcctive Then
            listBoxChangeAcctive = True

            If currentDrawer.Count > 0 Then
                ' The selected index is found as the numeric value of the chosen item minus that
                ' of the first item, so items "5", "6", "7" with "7" chosen give 2. This relies on
                ' the items being consecutive numbers.
                holeSelected = CInt(Val(ListBox1.SelectedItem) - Val(ListBox1.Items(0)))
                redrawAll()
                ' A stored expression starting with "=" is shown in place of the computed number
                ' so it can be edited again. The same rule applies to each field below.
                If currentDrawer(holeSelected).holePosXEval.StartsWith("=") Then
                    TextBoxX2.Text = currentDrawer(holeSelected).holePosXEval
                Else
                    TextBoxX2.Text = CStr(currentDrawer(holeSelected).holePosX)
                End If

                If currentDrawer(holeSelected).holePosYEval.StartsWith("=") Then
                    TextBoxX3.Text = currentDrawer(holeSelected).holePosYEval
                Else
                    TextBoxX3.Text = CStr(currentDrawer(holeSelected).holePosY)
                End If

                If currentDrawer(holeSelected).holePosZEval.StartsWith("=") Then
                    TextBoxX4.Text = currentDrawer(holeSelected).holePosZEval
                Else
                    TextBoxX4.Text = CStr(currentDrawer(holeSelected).holePosZ)
                End If

                If currentDrawer(holeSelected).holePosDepthEval.StartsWith("=") Then
                    TextBoxX5.Text = currentDrawer(holeSelected).holePosDepthEval
                Else
                    TextBoxX5.Text = CStr(currentDrawer(holeSelected).holeDepth)
                End If

                If currentDrawer(holeSelected).holePosDiameterEval.StartsWith("=") Then
                    TextBoxX6.Text = currentDrawer(holeSelected).holePosDiameterEval
                Else
                    TextBoxX6.Text = CStr(currentDrawer(holeSelected).holeDiameter)
                End If

                ' The first of x, y, z whose component is exactly 1 or -1 sets the direction text,
                ' checked in that order.
                Dim strHoleDirection As String
                If currentDrawer(holeSelected).holeDirection.x = 1 Then
                    strHoleDirection = "x+"
                ElseIf currentDrawer(holeSelected).holeDirection.x = -1 Then
                    strHoleDirection = "x-"
                ElseIf currentDrawer(holeSelected).holeDirection.y = 1 Then
                    strHoleDirection = "y+"
                ElseIf currentDrawer(holeSelected).holeDirection.y = -1 Then
                    strHoleDirection = "y-"
                ElseIf currentDrawer(holeSelected).holeDirection.z = 1 Then
                    strHoleDirection = "z+"
                ElseIf currentDrawer(holeSelected).holeDirection.z = -1 Then
                    strHoleDirection = "z-"
                End If
                ComboBoxEx1.Text = strHoleDirection


                ' showHoleReference runs after the text boxes are filled, so it sees the current
                ' selection.
                showHoleReference()
            End If
            listBoxChangeAcctive = False

        End If

    End Sub


    ''' <summary>
    ''' A width of 0 means the list is hidden, so a click either shows it at 200 pixels with the
    ''' button beside it or collapses it and moves the button back to the edge.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ListBox1.Width = 0 Then
            ListBox1.Width = 200
            Button1.Text = "<<<<"
            Button1.Left = 200
        Else
            ListBox1.Width = 0
            Button1.Text = ">>>>"
            Button1.Left = 0
        End If
    End Sub


End Class
