Imports DevComponents.DotNetBar

' The handlers of SlidingDoorDetails' controls that the form declares and no code handled yet, written after the
' same handlers of the other hardware forms (LidDetails, DrawerDetails, FreePattern).
Partial Public Class SlidingDoorDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the sliding door whose name equals ComboBoxEx3.Text into the inputs, the reverse of
    ''' ButtonX5: its type, overlaps, lane offsets and groove as "top/bottom[/door]" where they
    ''' differ, and a copy of its holes into currentSlidingDoor.
    ''' </summary>
    Private Sub ComboBoxEx3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx3.SelectedIndexChanged
        If drawID = 12 Then
            For Each aSlidingDoor As cncSlidingDoor In cabCNCSlidingDoorsList
                If aSlidingDoor.slidingDoorName = ComboBoxEx3.Text Then
                    If aSlidingDoor.slidingDoorType >= 1 And aSlidingDoor.slidingDoorType <= ComboBoxEx4.Items.Count Then
                        ComboBoxEx4.Text = ComboBoxEx4.Items(aSlidingDoor.slidingDoorType - 1).ToString
                    End If
                    TextBoxX9.Text = aSlidingDoor.slidingDoorOverlapDoors
                    TextBoxX8.Text = aSlidingDoor.slidingDoorOverlapTop
                    TextBoxX7.Text = aSlidingDoor.slidingDoorOverlapBottom
                    TextBoxX10.Text = topBottomText(aSlidingDoor.slidingDoorOffsetLane1, aSlidingDoor.slidingDoorOffsetLane1Bottom, aSlidingDoor.slidingDoorOffsetDoorLane1)
                    TextBoxX11.Text = topBottomText(aSlidingDoor.slidingDoorOffsetLane2, aSlidingDoor.slidingDoorOffsetLane2Bottom, aSlidingDoor.slidingDoorOffsetDoorLane2)
                    TextBoxX13.Text = topBottomText(aSlidingDoor.slidingDoorWidthOfGroove, aSlidingDoor.slidingDoorWidthOfGrooveBottom, 0)
                    TextBoxX14.Text = topBottomText(aSlidingDoor.slidingDoorDepthOfGroove, aSlidingDoor.slidingDoorDepthOfGrooveBottom, 0)
                    CheckBoxX2.Checked = aSlidingDoor.slidingDoorGrooveForLanes
                    For Each item In ComboBoxEx5.Items
                        If item.ToString.StartsWith(aSlidingDoor.slidingDoorPositionOfGroove & "-") Then ComboBoxEx5.Text = item.ToString
                    Next
                    currentSlidingDoor = New List(Of cncHoles)(aSlidingDoor.slidingDoorHoles)
                    holeSelected = -1
                    Exit For
                End If
            Next
        End If
        redrawAll()
    End Sub

    ' "12" when top and bottom are equal, "12/15" when they differ, "12/15/3" with a door offset.
    Private Function topBottomText(top As Double, bottom As Double, door As Double) As String
        If door <> 0 Then Return top & "/" & bottom & "/" & door
        If bottom <> top Then Return top & "/" & bottom
        Return CStr(top)
    End Function

    ''' <summary>
    ''' Remembers the chosen kind of door (panel or aluminium frame) and redraws.
    ''' </summary>
    Private Sub ComboBoxEx4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx4.SelectedIndexChanged
        If drawID = 12 Then
            hingeTypeSelected = ComboBoxEx4.SelectedIndex
            redrawAll()
        End If
    End Sub

    Private Sub ComboBoxEx5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx5.SelectedIndexChanged
        If drawID = 12 Then redrawAll()
    End Sub

    ''' <summary>
    ''' The preview places the door parts by the part type in ComboBoxEx2, so a typed type redraws it too.
    ''' </summary>
    Private Sub ComboBoxEx2_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxEx2.TextChanged
        If drawID = 12 And Not ignoreTextChanged Then redrawAll()
    End Sub

    Private Sub CheckBoxX2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX2.CheckedChanged
        redrawAll()
    End Sub

    ''' <summary>
    ''' Deletes the named sliding door from the library after the same optional password prompt as
    ''' hole removal and a yes/no confirmation.
    ''' </summary>
    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        If INI.Lesen("PWD", "HW", iniTelteDex).Length > 5 Then
            If InputBox("Zum Löschen bitte PWD eingeben!", "PWD") <> INI.Lesen("PWD", "HW", iniTelteDex) Then
                MessageBox.Show("Falsches Passwort.")
                Exit Sub
            End If
        End If
        If drawID = 12 Then
            Dim editDoor As Integer = -1
            Dim i As Integer = 0
            For Each aSlidingDoor As cncSlidingDoor In cabCNCSlidingDoorsList
                If aSlidingDoor.slidingDoorName = ComboBoxEx3.Text Then
                    editDoor = i
                End If
                i += 1
            Next
            If editDoor <> -1 Then
                Dim frm As New Form() With {.TopMost = True}
                If MessageBox.Show(frm, ComboBoxEx3.Text & msgLoeschenJN, "", MessageBoxButtons.YesNo) <> DialogResult.No Then
                    cabCNCSlidingDoorsList.RemoveAt(editDoor)
                    ignoreTextChanged = True
                    saveHardware()
                    loadHardware()
                    ComboBoxEx3.Items.Clear()
                    ComboBoxEx3.Text = ""
                    fillSlidingDoors()
                    ignoreTextChanged = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a .tcHW file; only the path is put into TextBoxX1, nothing is read yet.
    ''' </summary>
    Private Sub ButtonX10_Click(sender As Object, e As EventArgs) Handles ButtonX10.Click
        Dim fbd As New OpenFileDialog
        fbd.Filter = "tcHW Files (*.tcHW)|*.tcHW"
        If fbd.ShowDialog = DialogResult.OK Then
            TextBoxX1.Text = fbd.FileName
        End If
    End Sub

    ''' <summary>
    ''' Passes the path from TextBoxX1 to ImportHardware.ImportSlidingDoor_TCHW and shows the
    ''' ImportHardware form with the translated import caption.
    ''' </summary>
    Private Sub ButtonX9_Click(sender As Object, e As EventArgs) Handles ButtonX9.Click
        ImportHardware.ImportSlidingDoor_TCHW(TextBoxX1.Text)
        ImportHardware.ButtonX1.Text = useLanguage.detailsImport
        ImportHardware.Show()
    End Sub

End Class
