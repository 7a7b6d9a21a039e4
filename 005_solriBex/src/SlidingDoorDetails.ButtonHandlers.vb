' Handlers for editing a sliding door's hole pattern and saving it, each acting only while drawID
' is 12 (the delete button asks for its password before that check). Holes are built from the
' direction, target, position and size fields and appended to currentSlidingDoor, or removed at
' index holeSelected, and each such change ends with redrawAll. The save button writes that hole
' list, together with overlap, lane-offset and groove values parsed from the form, into the
' cabCNCSlidingDoorsList entry whose name and type match, appending a new entry if none matches,
' then calls saveHardware and loadHardware. Choosing a hole target in ComboBoxEx2 moves the marker
' to fixed coordinates before redrawing.
Imports DevComponents.DotNetBar
Partial Public Class SlidingDoorDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one hole from the form and appends it to currentSlidingDoor; the hole is only added
    ''' when depth and diameter both read as greater than zero.
    ''' </summary>
    Private Sub ButtonX3_Click(sender As Object, e As EventArgs) Handles ButtonX3.Click
        ' add a hole to the list
        Dim norm As vec3DTC
        ' The direction choice sets the normal, aLayer and drillingAt together: "x+" gives (1,0,0)
        ' with layer 1 and drillingAt 0, "x-" gives (-1,0,0) with layer 2 and drillingAt 1, and
        ' the four y and z directions all give layer 2 with drillingAt 0.
        Dim aLayer As Integer, drillingAt As Integer
        If drawID = 12 Then ' slidingdoor hole
            If Me.ComboBoxEx1.Text = "x+" Then
                norm = New vec3DTC(1, 0, 0)
                aLayer = 1
                drillingAt = 0
            ElseIf Me.ComboBoxEx1.Text = "x-" Then
                norm = New vec3DTC(-1, 0, 0)
                aLayer = 2
                drillingAt = 1
            ElseIf Me.ComboBoxEx1.Text = "y+" Then
                norm = New vec3DTC(0, 1, 0)
                aLayer = 2
                drillingAt = 0
            ElseIf Me.ComboBoxEx1.Text = "y-" Then
                norm = New vec3DTC(0, -1, 0)
                aLayer = 2
                drillingAt = 0
            ElseIf Me.ComboBoxEx1.Text = "z+" Then
                norm = New vec3DTC(0, 0, 1)
                aLayer = 2
                drillingAt = 0
            ElseIf Me.ComboBoxEx1.Text = "z-" Then
                norm = New vec3DTC(0, 0, -1)
                aLayer = 2
                drillingAt = 0
            End If
            If drawID = 12 Then ' slidingdoor hole
                ' Maps the target text to a code from 1 to 6, with "front" and "frontol" both
                ' giving 1; any other text, including the side name, gives 0.
                Dim type As Integer = 0
                If Me.ComboBoxEx2.Text = "front" Then
                    type = 1
                ElseIf Me.ComboBoxEx2.Text = "frontol" Then
                    type = 1
                ElseIf Me.ComboBoxEx2.Text = "frontor" Then
                    type = 2
                ElseIf Me.ComboBoxEx2.Text = "frontul" Then
                    type = 3
                ElseIf Me.ComboBoxEx2.Text = "frontur" Then
                    type = 4
                ElseIf Me.ComboBoxEx2.Text = cabConstants.nameBodenOben Then
                    type = 5
                ElseIf Me.ComboBoxEx2.Text = cabConstants.nameBodenUnten Then
                    type = 6
                Else
                    type = 0
                End If
                ' The checkbox adds 20, so "frontor" with the box checked gives 22; codes 0 to 6
                ' and 20 to 26 therefore never overlap.
                If Me.CheckBoxX1.Checked = True Then type += 20
                ' Val reads only the leading number of the text and returns 0 when the text does
                ' not start with one, so a depth or diameter typed as an "=" expression reads as 0
                ' here and no hole is added.
                If Val(Me.TextBoxX5.Text) > 0 And Val(Me.TextBoxX6.Text) > 0 Then
                    ' Position fields typed as "=" expressions likewise reach the constructor as
                    ' 0; their text is kept separately in the Eval fields set below on the hole
                    ' just appended, reached through Last.
                    currentSlidingDoor.Add(New cncHoles(Val(Me.TextBoxX2.Text), Val(Me.TextBoxX3.Text), Val(Me.TextBoxX4.Text), Val(Me.TextBoxX5.Text), Val(Me.TextBoxX6.Text), norm, aLayer, drillingAt, type))
                    ' Each Eval field receives the raw text only when it starts with "=" and is
                    ' otherwise set to an empty string, so a plain number carries no expression.
                    If Me.TextBoxX2.Text.StartsWith("=") Then
                        currentSlidingDoor.Last.holePosXEval = Me.TextBoxX2.Text
                    Else
                        currentSlidingDoor.Last.holePosXEval = ""
                    End If
                    If Me.TextBoxX3.Text.StartsWith("=") Then
                        currentSlidingDoor.Last.holePosYEval = Me.TextBoxX3.Text
                    Else
                        currentSlidingDoor.Last.holePosYEval = ""
                    End If
                    If Me.TextBoxX4.Text.StartsWith("=") Then
                        currentSlidingDoor.Last.holePosZEval = Me.TextBoxX4.Text
                    Else
                        currentSlidingDoor.Last.holePosZEval = ""
                    End If
                    If Me.TextBoxX5.Text.StartsWith("=") Then
                        currentSlidingDoor.Last.holePosDepthEval = Me.TextBoxX5.Text
                    Else
                        currentSlidingDoor.Last.holePosDepthEval = ""
                    End If
                    If Me.TextBoxX6.Text.StartsWith("=") Then
                        currentSlidingDoor.Last.holePosDiameterEval = Me.TextBoxX6.Text
                    Else
                        currentSlidingDoor.Last.holePosDiameterEval = ""
                    End If
                End If
            End If
            ' Runs whether or not the size check let a hole through.
            redrawAll()
        End If
    End Sub

    ''' <summary>
    ''' Removes the hole at index holeSelected from currentSlidingDoor.
    ''' </summary>
    Private Sub ButtonX4_Click(sender As Object, e As EventArgs) Handles ButtonX4.Click
        ' delete the selected hole from the list
        If INI.Lesen("PWD", "HW", iniTelteDex).Length > 5 Then
            Dim inpStr As String = InputBox("Zum Löschen bitte PWD eingeben!", "PWD")
            If inpStr <> INI.Lesen("PWD", "HW", iniTelteDex) Then
                MessageBox.Show("Falsches Passwort.")
                Exit Sub
            End If
        End If
        ' holeSelected of -1 means nothing is selected; it is reset to -1 after removal because
        ' the remaining holes shift down one index.
        If drawID = 12 And holeSelected > -1 Then ' slidingdoor holes
            currentSlidingDoor.RemoveAt(holeSelected)
            holeSelected = -1
            redrawAll()
        End If
    End Sub

    ''' <summary>
    ''' Saves the current hole list and door settings into cabCNCSlidingDoorsList, updating the
    ''' entry whose name and type both match, or appending a new one.
    ''' </summary>
    Private Sub ButtonX5_Click(sender As Object, e As EventArgs) Handles ButtonX5.Click
        ' add to cabCNCSlidingDoorsList
        If drawID = 12 Then ' slidingdoor holes
            ' addType starts at 1 and becomes the 1-based position of the ComboBoxEx4 item whose
            ' text equals the box text, so the third item gives 3.
            Dim inList As Integer = -1, i As Integer = 0, addType As Integer = 1
            For ip As Integer = 0 To Me.ComboBoxEx4.Items.Count - 1
                If Me.ComboBoxEx4.Text = Me.ComboBoxEx4.Items(ip).ToString Then
                    addType = ip + 1
                End If
            Next
            ' If several entries match both name and type, inList ends at the last of them.
            For Each aSlidingDoor As cncSlidingDoor In cabCNCSlidingDoorsList
                If aSlidingDoor.slidingDoorName = Me.ComboBoxEx3.Text And aSlidingDoor.slidingDoorType = addType Then ' bestimmte Türen
                    inList = i
                End If
                i += 1
            Next
            If inList = -1 Then ' not in list, add
                ' New entry: its hole list is cleared and then refilled with each hole of
                ' currentSlidingDoor in order.
                cabCNCSlidingDoorsList.Add(New cncSlidingDoor(Me.ComboBoxEx3.Text))
                cabCNCSlidingDoorsList.Last.slidingDoorHoles.Clear()
                For ip As Integer = 0 To currentSlidingDoor.Count - 1
                    cabCNCSlidingDoorsList.Last.slidingDoorHoles.Add(currentSlidingDoor(ip))
                Next
                If Not Me.ComboBoxEx3.Text = "" Then cabCNCSlidingDoorsList.Last.slidingDoorName = Me.ComboBoxEx3.Text
                cabCNCSlidingDoorsList(cabCNCSlidingDoorsList.Count - 1).slidingDoorType = addType
                cabCNCSlidingDoorsList.Last.slidingDoorOverlapDoors = Val(Me.TextBoxX9.Text)
                cabCNCSlidingDoorsList.Last.slidingDoorOverlapTop = Val(Me.TextBoxX8.Text)
                cabCNCSlidingDoorsList.Last.slidingDoorOverlapBottom = Val(Me.TextBoxX7.Text)
                cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane1 = Val(Me.TextBoxX10.Text)
                cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane2 = Val(Me.TextBoxX11.Text)
                ' Lane 3 is the sum of lanes 1 and 2, e.g. 20 and 35 give 55; since Val stops at
                ' "/", a field "20/18" counts as 20 here.
                cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane3 = Val(Me.TextBoxX10.Text) + Val(Me.TextBoxX11.Text)
                cabCNCSlidingDoorsList.Last.slidingDoorGrooveForLanes = Me.CheckBoxX2.Checked
                cabCNCSlidingDoorsList.Last.slidingDoorWidthOfGroove = Val(Me.TextBoxX13.Text)
                cabCNCSlidingDoorsList.Last.slidingDoorDepthOfGroove = Val(Me.TextBoxX14.Text)
                ' Offset and groove fields may hold several values separated by "/", the first
                ' being the top value read above.
                Dim OffsetLane1Array() As String = Split(Me.TextBoxX10.Text, "/")
                Dim OffsetLane2Array() As String = Split(Me.TextBoxX11.Text, "/")
                Dim OffsetLane3Array() As String = Split(Me.TextBoxX10.Text, "/")
                Dim WidthOfGrooveArray() As String = Split(Me.TextBoxX13.Text, "/")
                Dim DepthOfGrooveArray() As String = Split(Me.TextBoxX14.Text, "/")
                ' One part sets bottom to the whole value; three or more parts set bottom from the
                ' second and the door offset from the third; exactly two parts set bottom from the
                ' last. E.g. "20/18/5" gives top 20, bottom 18, door 5. The ">2" test must come
                ' before ">1", or three-part input would take the two-part branch.
                If OffsetLane1Array.Length <= 1 Then
                    cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane1Bottom = Val(Me.TextBoxX10.Text)
                ElseIf OffsetLane1Array.Length > 2 Then
                    cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane1Bottom = Val(OffsetLane1Array(1))
                    cabCNCSlidingDoorsList.Last.slidingDoorOffsetDoorLane1 = Val(OffsetLane1Array(2))
                ElseIf OffsetLane1Array.Length > 1 Then
                    cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane1Bottom = Val(OffsetLane1Array.Last)
                End If
                If OffsetLane2Array.Length <= 1 Then
                    cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane2Bottom = Val(Me.TextBoxX11.Text)
                ElseIf OffsetLane2Array.Length > 2 Then
                    cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane2Bottom = Val(OffsetLane2Array(1))
                    cabCNCSlidingDoorsList.Last.slidingDoorOffsetDoorLane2 = Val(OffsetLane2Array(2))
                ElseIf OffsetLane2Array.Length > 1 Then
                    cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane2Bottom = Val(OffsetLane2Array.Last)
                End If
                If True Then
                    ' Bottom lane 3 is derived from the two bottom offsets, so it must come after
                    ' both are set.
                    cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane3Bottom = cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane1Bottom + cabCNCSlidingDoorsList.Last.slidingDoorOffsetLane2Bottom
                End If
                ' Groove width and depth take their bottom value from the last "/" part, or from
                ' the whole text when there is no "/", e.g. "8/10" gives bottom width 10.
                If WidthOfGrooveArray.Length <= 1 Then
                    cabCNCSlidingDoorsList.Last.slidingDoorWidthOfGrooveBottom = Val(Me.TextBoxX13.Text)
                ElseIf WidthOfGrooveArray.Length > 1 Then
                    cabCNCSlidingDoorsList.Last.slidingDoorWidthOfGrooveBottom = Val(WidthOfGrooveArray.Last)
                End If
                If DepthOfGrooveArray.Length <= 1 Then
                    cabCNCSlidingDoorsList.Last.slidingDoorDepthOfGrooveBottom = Val(Me.TextBoxX14.Text)
                ElseIf DepthOfGrooveArray.Length > 1 Then
                    cabCNCSlidingDoorsList.Last.slidingDoorDepthOfGrooveBottom = Val(DepthOfGrooveArray.Last)
                End If
                ' Groove position is the leading number of ComboBoxEx5's text, converted to
                ' Integer.
                cabCNCSlidingDoorsList.Last.slidingDoorPositionOfGroove = CInt(Val(ComboBoxEx5.Text))
            Else
                ' Existing entry: the same assignments as for a new entry, with the hole list set
                ' to currentSlidingDoor and the name replaced only when ComboBoxEx3 is not empty.
                cabCNCSlidingDoorsList(inList).slidingDoorHoles = currentSlidingDoor
                cabCNCSlidingDoorsList(inList).slidingDoorType = addType
                cabCNCSlidingDoorsList(inList).slidingDoorOverlapDoors = Val(Me.TextBoxX9.Text)
                cabCNCSlidingDoorsList(inList).slidingDoorOverlapTop = Val(Me.TextBoxX8.Text)
                cabCNCSlidingDoorsList(inList).slidingDoorOverlapBottom = Val(Me.TextBoxX7.Text)
                cabCNCSlidingDoorsList(inList).slidingDoorOffsetLane1 = Val(Me.TextBoxX10.Text)
                cabCNCSlidingDoorsList(inList).slidingDoorOffsetLane2 = Val(Me.TextBoxX11.Text)
                cabCNCSlidingDoorsList(inList).slidingDoorOffsetLane3 = Val(Me.TextBoxX10.Text) + Val(Me.TextBoxX11.Text)
                cabCNCSlidingDoorsList(inList).slidingDoorGrooveForLanes = Me.CheckBoxX2.Checked
                cabCNCSlidingDoorsList(inList).slidingDoorWidthOfGroove = Val(Me.TextBoxX13.Text)
                cabCNCSlidingDoorsList(inList).slidingDoorDepthOfGroove = Val(Me.TextBoxX14.Text)
                Dim OffsetLane1Array() As String = Split(Me.TextBoxX10.Text, "/")
                Dim OffsetLane2Array() As String = Split(Me.TextBoxX11.Text, "/")
                Dim OffsetLane3Array() As String = Split(Me.TextBoxX10.Text, "/")
                Dim WidthOfGrooveArray() As String = Split(Me.TextBoxX13.Text, "/")
                Dim DepthOfGrooveArray() As String = Split(Me.TextBoxX14.Text, "/")
                If OffsetLane1Array.Length <= 1 Then
                    cabCNCSlidingDoorsList(inList).slidingDoorOffsetLane1Bottom = Val(Me.TextBoxX10.Text)
                ElseIf OffsetLane1Array.Length > 2 Then
                    cabCNCSlidingDoorsList(inList).slidingDoorOffsetLane1Bottom = Val(OffsetLane1Array(1))
                    cabCNCSlidingDoorsList(inList).slidingDoorOffsetDoorLane1 = Val(OffsetLane1Array(2))
                ElseIf OffsetLane1Array.Length > 1 Then
                    cabCNCSlidingDoorsList(inList).slidingDoorOffsetLane1Bottom = Val(OffsetLane1Array.Last)
                End If
                If OffsetLane2Array.Length <= 1 Then
                    cabCNCSlidingDoorsList(inList).slidingDoorOffsetLane2Bottom = Val(Me.TextBoxX11.Text)
                ElseIf OffsetLane2Array.Length > 2 Then
                    cabCNCSlidingDoorsList(inList).slidingDoorOffsetLane2Bottom = Val(OffsetLane2Array(1))
                    cabCNCSlidingDoorsList(inList).slidingDoorOffsetDoorLane2 = Val(OffsetLane2Array(2))
                ElseIf OffsetLane2Array.Length > 1 Then
                    cabCNCSlidingDoorsList(inList).slidingDoorOffsetLane2Bottom = Val(OffsetLane2Array.Last)
                End If
                If True Then
                    cabCNCSlidingDoorsList(inList).slidingDoorOffsetLane3Bottom = cabCNCSlidingDoorsList(inList).slidingDoorOffsetLane1Bottom + cabCNCSlidingDoorsList(inList).slidingDoorOffsetLane2Bottom
                End If
                If WidthOfGrooveArray.Length <= 1 Then
                    cabCNCSlidingDoorsList(inList).slidingDoorWidthOfGrooveBottom = Val(Me.TextBoxX13.Text)
                ElseIf WidthOfGrooveArray.Length > 1 Then
                    cabCNCSlidingDoorsList(inList).slidingDoorWidthOfGrooveBottom = Val(WidthOfGrooveArray.Last)
                End If
                If DepthOfGrooveArray.Length <= 1 Then
                    cabCNCSlidingDoorsList(inList).slidingDoorDepthOfGrooveBottom = Val(Me.TextBoxX14.Text)
                ElseIf DepthOfGrooveArray.Length > 1 Then
                    cabCNCSlidingDoorsList(inList).slidingDoorDepthOfGrooveBottom = Val(DepthOfGrooveArray.Last)
                End If
                cabCNCSlidingDoorsList(inList).slidingDoorPositionOfGroove = CInt(Val(ComboBoxEx5.Text))
                If Not Me.ComboBoxEx3.Text = "" Then cabCNCSlidingDoorsList(inList).slidingDoorName = Me.ComboBoxEx3.Text
            End If
            ' Called only after the new or updated entry is fully assigned, with loadHardware
            ' following saveHardware.
            saveHardware()
            loadHardware()
        End If
    End Sub

    Private Sub ButtonX6_Click(sender As Object, e As EventArgs) Handles ButtonX6.Click

    End Sub

    Private Sub ButtonX7_Click(sender As Object, e As EventArgs) Handles ButtonX7.Click

    End Sub

    ''' <summary>
    ''' Moves the marker to fixed coordinates for the chosen hole target and redraws; e.g. "frontor"
    ''' places it at (495, -30, 995). Text matching no branch leaves the marker where it was but
    ''' still redraws.
    ''' </summary>
    Private Sub ComboBoxEx2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx2.SelectedIndexChanged
        If drawID = 12 Then
            ' slidingdoorholes
            If Me.ComboBoxEx2.Text = cabConstants.nameSeite Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 981
            ElseIf Me.ComboBoxEx2.Text = "frontol" Then
                markerPosX = 5
                markerPosY = -30
                markerPosZ = 995
            ElseIf Me.ComboBoxEx2.Text = "frontor" Then
                markerPosX = 495
                markerPosY = -30
                markerPosZ = 995
            ElseIf Me.ComboBoxEx2.Text = "frontul" Then
                markerPosX = 225
                markerPosY = -30
                markerPosZ = 5
            ElseIf Me.ComboBoxEx2.Text = "frontur" Then
                markerPosX = 495
                markerPosY = -30
                markerPosZ = 5
            ElseIf Me.ComboBoxEx2.Text = cabConstants.nameBodenOben Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 981
            ElseIf Me.ComboBoxEx2.Text = cabConstants.nameBodenUnten Then
                markerPosX = 19
                markerPosY = 0
                markerPosZ = 19
            End If
            redrawAll()
        End If

    End Sub

End Class
