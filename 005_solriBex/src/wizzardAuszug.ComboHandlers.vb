' Drives a chain of dependent selection boxes: ComboBoxEx2 through ComboBoxEx10 hold
' slash-separated entries, one box per level, and ComboBoxEx12 through ComboBoxEx20 each show the
' second segment of the entry chosen in the level box with the matching last digit. Choosing an
' entry at one level first empties and hides every deeper box. Then, when useBGR is 1, it passes
' the level number and the entry's leading number to fillComboBoxBGR and stores the entry's
' remaining segments in a checkStrDrawerIDs slot; otherwise it reruns selectList and fillGrid.
' Typing or picking a value in a second-segment box searches the paired level box for an entry
' containing that value between slashes and sets it as the level text, which can raise that
' level's SelectedIndexChanged handler in turn.
Partial Public Class wizzardAuszug
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Top of the chain: ComboBoxEx2 is level 1, and each handler below repeats the same pattern
    ''' one level deeper with fewer boxes to reset.
    ''' </summary>
    Private Sub ComboBoxEx2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx2.SelectedIndexChanged
        ' Items are cleared before fillComboBoxBGR runs, so whatever that call adds is not wiped
        ' afterwards; reversing the order would leave the deeper levels empty.
        ComboBoxEx3.Items.Clear()
        ComboBoxEx4.Items.Clear()
        ComboBoxEx5.Items.Clear()
        ComboBoxEx6.Items.Clear()
        ComboBoxEx7.Items.Clear()
        ComboBoxEx8.Items.Clear()
        ComboBoxEx9.Items.Clear()
        ComboBoxEx10.Items.Clear()
        ' Every deeper level box and its second-segment box (ComboBoxEx13 to ComboBoxEx20) is
        ' hidden up front, so only what the branch below turns back on stays visible.
        ComboBoxEx3.Visible = False
        ComboBoxEx4.Visible = False
        ComboBoxEx5.Visible = False
        ComboBoxEx6.Visible = False
        ComboBoxEx7.Visible = False
        ComboBoxEx8.Visible = False
        ComboBoxEx9.Visible = False
        ComboBoxEx10.Visible = False
        ComboBoxEx13.Visible = False
        ComboBoxEx14.Visible = False
        ComboBoxEx15.Visible = False
        ComboBoxEx16.Visible = False
        ComboBoxEx17.Visible = False
        ComboBoxEx18.Visible = False
        ComboBoxEx19.Visible = False
        ComboBoxEx20.Visible = False
        ' useBGR selects between the level-by-level fill and a full list and grid refresh.
        If useBGR = 1 Then

            ' Val reads only the leading digits, so an entry such as "12/X/3/4" passes 12, and an
            ' entry that does not start with a digit passes 0.
            fillComboBoxBGR(1, Val(ComboBoxEx2.Text))

            ' An entry must split into at least four parts to count as complete; for "12/X/3/4"
            ' the parts are "12", "X", "3" and "4".
            Dim lastSplit() As String = Split(ComboBoxEx2.Text, "/")
            If lastSplit.Length > 3 Then
                ' Segment 1 is removed from the stored key and shown in ComboBoxEx12 instead, so
                ' the example above stores "12/3/4" in slot 1 and shows "X".
                checkStrDrawerIDs(1) = lastSplit(0) & "/" & lastSplit(2) & "/" & lastSplit(3)
                ComboBoxEx12.Text = lastSplit(1)
                ' The next second-segment box is shown only in customerView and only after a
                ' complete entry, so the user cannot search a level that has no parent.
                If customerView Then
                    ComboBoxEx13.Visible = True
                End If
            Else


                ' An incomplete entry empties all nine slots, because no deeper selection can stay
                ' valid without this one.
                checkStrDrawerIDs(1) = ""
                checkStrDrawerIDs(2) = ""
                checkStrDrawerIDs(3) = ""
                checkStrDrawerIDs(4) = ""
                checkStrDrawerIDs(5) = ""
                checkStrDrawerIDs(6) = ""
                checkStrDrawerIDs(7) = ""
                checkStrDrawerIDs(8) = ""
                checkStrDrawerIDs(9) = ""


                ' Clearing the texts matters as well as clearing the items: a stale text would
                ' still be read by later code.
                ComboBoxEx3.Text = ""
                ComboBoxEx4.Text = ""
                ComboBoxEx5.Text = ""
                ComboBoxEx6.Text = ""
                ComboBoxEx7.Text = ""
                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""

                ' Hiding ComboBoxEx3 to ComboBoxEx10 again here keeps the incomplete path
                ' consistent even though the same boxes were already hidden above.
                ComboBoxEx4.Visible = False
                ComboBoxEx5.Visible = False
                ComboBoxEx6.Visible = False
                ComboBoxEx7.Visible = False
                ComboBoxEx8.Visible = False
                ComboBoxEx9.Visible = False
                ComboBoxEx10.Visible = False
                ComboBoxEx14.Visible = False
                ComboBoxEx15.Visible = False
                ComboBoxEx16.Visible = False
                ComboBoxEx17.Visible = False
                ComboBoxEx18.Visible = False
                ComboBoxEx19.Visible = False
                ComboBoxEx20.Visible = False


                ' With fewer than four parts the second segment is still shown when there is one,
                ' for example "12/X" shows "X". An empty text splits into one empty element, so
                ' ComboBoxEx12 falls back to the whole, empty, text.
                Dim lastSplit2() As String = Split(ComboBoxEx2.Text, "/")
                If lastSplit2.Length > 1 Then
                    ComboBoxEx12.Text = lastSplit2(1)
                Else
                    ComboBoxEx12.Text = ComboBoxEx2.Text
                End If

                ' Blanking ComboBoxEx13 to ComboBoxEx20 here resets the second-segment boxes below
                ' ComboBoxEx12.
                ComboBoxEx13.Text = ""
                ComboBoxEx14.Text = ""
                ComboBoxEx15.Text = ""
                ComboBoxEx16.Text = ""
                ComboBoxEx17.Text = ""
                ComboBoxEx18.Text = ""
                ComboBoxEx19.Text = ""
                ComboBoxEx20.Text = ""

                Exit Sub
            End If

        Else
            ' Without useBGR no levels are filled and only the list and grid are rebuilt from the
            ' new selection.
            selectList()
            fillGrid()
        End If

    End Sub



    ''' <summary>
    ''' Reverse lookup for level 2: maps a typed or picked second segment back to the full entry in
    ''' ComboBoxEx3.
    ''' </summary>
    Private Sub ComboBoxEx13_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx13.SelectedIndexChanged

        If ComboBoxEx13.Text <> "" Then
            ' The loop does not stop at the first hit, so when several entries contain the same
            ' segment, the last one in the list wins.
            For u = 0 To ComboBoxEx3.Items.Count - 1
                ' Wrapping the value in slashes makes it match only a whole middle segment: "X"
                ' matches "12/X/3/4" but not "12/XY/3/4". It can never match the first segment,
                ' which has no slash before it.
                If ComboBoxEx3.Items.Item(u).Contains("/" & ComboBoxEx13.Text & "/") = True And ComboBoxEx13.Text <> "" Then
                    ComboBoxEx3.Text = ComboBoxEx3.Items.Item(u)
                End If
            Next

        Else
            ' An empty value falls back to the first entry rather than clearing the level,
            ' provided the list has any entries.
            If ComboBoxEx3.Items.Count > 0 Then
                ComboBoxEx3.Text = ComboBoxEx3.Items.Item(0)
            Else
                ComboBoxEx3.Text = ""
            End If
        End If


    End Sub


    ''' <summary>
    ''' Level 2 handler. It resets ComboBoxEx4 and below, fills level 2 and reflects the chosen
    ''' entry in ComboBoxEx13.
    ''' </summary>
    Private Sub ComboBoxEx3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx3.SelectedIndexChanged

        ComboBoxEx4.Items.Clear()
        ComboBoxEx5.Items.Clear()
        ComboBoxEx6.Items.Clear()
        ComboBoxEx7.Items.Clear()
        ComboBoxEx8.Items.Clear()
        ComboBoxEx9.Items.Clear()
        ComboBoxEx10.Items.Clear()


        ComboBoxEx4.Visible = False
        ComboBoxEx5.Visible = False
        ComboBoxEx6.Visible = False
        ComboBoxEx7.Visible = False
        ComboBoxEx8.Visible = False
        ComboBoxEx9.Visible = False
        ComboBoxEx10.Visible = False
        ComboBoxEx14.Visible = False
        ComboBoxEx15.Visible = False
        ComboBoxEx16.Visible = False
        ComboBoxEx17.Visible = False
        ComboBoxEx18.Visible = False
        ComboBoxEx19.Visible = False
        ComboBoxEx20.Visible = False

        If useBGR = 1 Then


            ' The level number passed to fillComboBoxBGR is always the box number minus one.
            fillComboBoxBGR(2, Val(ComboBoxEx3.Text))


            Dim lastSplit() As String = Split(ComboBoxEx3.Text, "/")
            If lastSplit.Length > 3 Then
                ' A complete entry at this level is stored in slot 5, and its incomplete branch
                ' below blanks slots 2 through 9.
                checkStrDrawerIDs(5) = lastSplit(0) & "/" & lastSplit(2) & "/" & lastSplit(3)
                ComboBoxEx13.Text = lastSplit(1)
                If customerView Then
                    ComboBoxEx14.Visible = True
                End If
            Else

                ' Slot 1 is left alone, so the level 1 choice made in ComboBoxEx2 survives a reset
                ' of this level.
                checkStrDrawerIDs(2) = ""
                checkStrDrawerIDs(3) = ""
                checkStrDrawerIDs(4) = ""
                checkStrDrawerIDs(5) = ""
                checkStrDrawerIDs(6) = ""
                checkStrDrawerIDs(7) = ""
                checkStrDrawerIDs(8) = ""
                checkStrDrawerIDs(9) = ""


                ComboBoxEx4.Text = ""
                ComboBoxEx5.Text = ""
                ComboBoxEx6.Text = ""
                ComboBoxEx7.Text = ""
                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""

                ComboBoxEx5.Visible = False
                ComboBoxEx6.Visible = False
                ComboBoxEx7.Visible = False
                ComboBoxEx8.Visible = False
                ComboBoxEx9.Visible = False
                ComboBoxEx10.Visible = False
                ComboBoxEx15.Visible = False
                ComboBoxEx16.Visible = False
                ComboBoxEx17.Visible = False
                ComboBoxEx18.Visible = False
                ComboBoxEx19.Visible = False
                ComboBoxEx20.Visible = False

                ' Writing ComboBoxEx13 here can raise its handler, which only searches
                ' ComboBoxEx3's own items.
                Dim lastSplit2() As String = Split(ComboBoxEx3.Text, "/")
                If lastSplit2.Length > 1 Then
                    ComboBoxEx13.Text = lastSplit2(1)
                Else
                    ComboBoxEx13.Text = ComboBoxEx3.Text
                End If


                ComboBoxEx14.Text = ""
                ComboBoxEx15.Text = ""
                ComboBoxEx16.Text = ""
                ComboBoxEx17.Text = ""
                ComboBoxEx18.Text = ""
                ComboBoxEx19.Text = ""
                ComboBoxEx20.Text = ""


                Exit Sub
            End If

        Else
            selectList()
            fillGrid()
        End If
    End Sub

    ''' <summary>
    ''' Same reverse lookup as ComboBoxEx13, but for ComboBoxEx4. It likewise runs whether or not
    ''' the box is visible.
    ''' </summary>
    Private Sub ComboBoxEx14_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx14.SelectedIndexChanged
        If ComboBoxEx14.Text <> "" Then
            For u = 0 To ComboBoxEx4.Items.Count - 1
                ' If no entry contains the value, ComboBoxEx4 keeps its current text and no level
                ' handler runs.
                If ComboBoxEx4.Items.Item(u).Contains("/" & ComboBoxEx14.Text & "/") = True And ComboBoxEx14.Text <> "" Then
                    ComboBoxEx4.Text = ComboBoxEx4.Items.Item(u)
                End If
            Next

        Else
            ' An empty value falls back to the first ComboBoxEx4 entry when there is one.
            If ComboBoxEx4.Items.Count > 0 Then
                ComboBoxEx4.Text = ComboBoxEx4.Items.Item(0)
            Else
                ComboBoxEx4.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Level 3 handler. It resets ComboBoxEx5 and below, then fills level 3 from the chosen entry.
    ''' </summary>
    Private Sub ComboBoxEx4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx4.SelectedIndexChanged
        ComboBoxEx5.Items.Clear()
        ComboBoxEx6.Items.Clear()
        ComboBoxEx7.Items.Clear()
        ComboBoxEx8.Items.Clear()
        ComboBoxEx9.Items.Clear()
        ComboBoxEx10.Items.Clear()

        ComboBoxEx5.Visible = False
        ComboBoxEx6.Visible = False
        ComboBoxEx7.Visible = False
        ComboBoxEx8.Visible = False
        ComboBoxEx9.Visible = False
        ComboBoxEx10.Visible = False
        ComboBoxEx16.Visible = False
        ComboBoxEx17.Visible = False
        ComboBoxEx18.Visible = False
        ComboBoxEx19.Visible = False
        ComboBoxEx20.Visible = False
        If useBGR = 1 Then

            ' The level number 3 and the entry's leading number are passed to fillComboBoxBGR.
            fillComboBoxBGR(3, Val(ComboBoxEx4.Text))


            Dim lastSplit() As String = Split(ComboBoxEx4.Text, "/")
            If lastSplit.Length > 3 Then
                ' Slot 2 belongs to level 3, and the empty-entry branch below blanks the slots of
                ' this level and of the levels under it.
                checkStrDrawerIDs(2) = lastSplit(0) & "/" & lastSplit(2) & "/" & lastSplit(3)
                ComboBoxEx14.Text = lastSplit(1)
                If customerView Then
                    ComboBoxEx15.Visible = True
                End If
            Else


                ' These blanked slots are 2, 3, 4, 6, 7, 8 and 9, which leaves 1 and 5 from the
                ' two levels above intact.
                checkStrDrawerIDs(3) = ""
                checkStrDrawerIDs(4) = ""
                checkStrDrawerIDs(2) = ""
                checkStrDrawerIDs(6) = ""
                checkStrDrawerIDs(7) = ""
                checkStrDrawerIDs(8) = ""
                checkStrDrawerIDs(9) = ""


                ComboBoxEx5.Text = ""
                ComboBoxEx6.Text = ""
                ComboBoxEx7.Text = ""
                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""

                ComboBoxEx6.Visible = False
                ComboBoxEx7.Visible = False
                ComboBoxEx8.Visible = False
                ComboBoxEx9.Visible = False
                ComboBoxEx10.Visible = False
                ComboBoxEx16.Visible = False
                ComboBoxEx17.Visible = False
                ComboBoxEx18.Visible = False
                ComboBoxEx19.Visible = False
                ComboBoxEx20.Visible = False

                ' The incomplete entry's second segment, or the whole text, goes into
                ' ComboBoxEx14, and the boxes below it are emptied.
                Dim lastSplit2() As String = Split(ComboBoxEx4.Text, "/")
                If lastSplit2.Length > 1 Then
                    ComboBoxEx14.Text = lastSplit2(1)
                Else
                    ComboBoxEx14.Text = ComboBoxEx4.Text
                End If


                ComboBoxEx15.Text = ""
                ComboBoxEx16.Text = ""
                ComboBoxEx17.Text = ""
                ComboBoxEx18.Text = ""
                ComboBoxEx19.Text = ""
                ComboBoxEx20.Text = ""


                Exit Sub
            End If

        Else
            selectList()
            fillGrid()

        End If
    End Sub

    ''' <summary>
    ''' Unlike ComboBoxEx13 and ComboBoxEx14, this box and the ones below it act only while visible,
    ''' so text changes made while hidden are ignored.
    ''' </summary>
    Private Sub ComboBoxEx15_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx15.SelectedIndexChanged

        If ComboBoxEx15.Visible = True Then
            ' An empty value here clears the level-4 entry instead of picking a default, and hides
            ' the next second-segment box.
            If ComboBoxEx15.Text = "" Then
                ComboBoxEx16.Visible = False
                ComboBoxEx5.Text = ""
                Exit Sub
            End If
            ' Same whole-segment search as above; the last matching entry in ComboBoxEx5 is the
            ' one selected.
            For u = 0 To ComboBoxEx5.Items.Count - 1
                If ComboBoxEx5.Items.Item(u).Contains("/" & ComboBoxEx15.Text & "/") = True And ComboBoxEx15.Text <> "" Then
                    ComboBoxEx5.Text = ComboBoxEx5.Items.Item(u)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Level 4 handler. It follows the same reset, fill and split steps as the levels above.
    ''' </summary>
    Private Sub ComboBoxEx5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx5.SelectedIndexChanged

        ComboBoxEx6.Items.Clear()
        ComboBoxEx7.Items.Clear()
        ComboBoxEx8.Items.Clear()
        ComboBoxEx9.Items.Clear()
        ComboBoxEx10.Items.Clear()

        ComboBoxEx6.Visible = False
        ComboBoxEx7.Visible = False
        ComboBoxEx8.Visible = False
        ComboBoxEx9.Visible = False
        ComboBoxEx10.Visible = False
        ComboBoxEx17.Visible = False
        ComboBoxEx18.Visible = False
        ComboBoxEx19.Visible = False
        ComboBoxEx20.Visible = False

        If useBGR = 1 Then
            ' Level number 4 and the entry's leading number are passed to fillComboBoxBGR.
            fillComboBoxBGR(4, Val(ComboBoxEx5.Text))


            Dim lastSplit() As String = Split(ComboBoxEx5.Text, "/")
            If lastSplit.Length > 3 Then
                ' A complete level 4 entry goes into slot 4, and the incomplete branch below
                ' blanks slots 3, 4 and 6 through 9.
                checkStrDrawerIDs(4) = lastSplit(0) & "/" & lastSplit(2) & "/" & lastSplit(3)
                ComboBoxEx15.Text = lastSplit(1)
                If customerView Then
                    ComboBoxEx16.Visible = True
                End If
            Else


                ' Slots 1, 2 and 5, belonging to the three levels above, are kept.
                checkStrDrawerIDs(4) = ""
                checkStrDrawerIDs(3) = ""
                checkStrDrawerIDs(6) = ""
                checkStrDrawerIDs(7) = ""
                checkStrDrawerIDs(8) = ""
                checkStrDrawerIDs(9) = ""


                ComboBoxEx6.Text = ""
                ComboBoxEx7.Text = ""
                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""

                ComboBoxEx7.Visible = False
                ComboBoxEx8.Visible = False
                ComboBoxEx9.Visible = False
                ComboBoxEx10.Visible = False
                ComboBoxEx17.Visible = False
                ComboBoxEx18.Visible = False
                ComboBoxEx19.Visible = False
                ComboBoxEx20.Visible = False


                Dim lastSplit2() As String = Split(ComboBoxEx5.Text, "/")
                If lastSplit2.Length > 1 Then
                    ComboBoxEx15.Text = lastSplit2(1)
                Else
                    ComboBoxEx15.Text = ComboBoxEx5.Text
                End If


                ComboBoxEx16.Text = ""
                ComboBoxEx17.Text = ""
                ComboBoxEx18.Text = ""
                ComboBoxEx19.Text = ""
                ComboBoxEx20.Text = ""

                Exit Sub
            End If

        Else
            selectList()
            fillGrid()

        End If
    End Sub

    ''' <summary>
    ''' Reverse lookup for ComboBoxEx6. It works like ComboBoxEx15 and is active only while visible.
    ''' </summary>
    Private Sub ComboBoxEx16_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx16.SelectedIndexChanged
        If ComboBoxEx16.Visible = True Then
            ' Clearing the value empties ComboBoxEx6 and hides ComboBoxEx17.
            If ComboBoxEx16.Text = "" Then
                ComboBoxEx17.Visible = False
                ComboBoxEx6.Text = ""
                Exit Sub
            End If
            For u = 0 To ComboBoxEx6.Items.Count - 1
                If ComboBoxEx6.Items.Item(u).Contains("/" & ComboBoxEx16.Text & "/") = True And ComboBoxEx16.Text <> "" Then
                    ComboBoxEx6.Text = ComboBoxEx6.Items.Item(u)
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Level 5 handler. It resets ComboBoxEx7 and below before filling.
    ''' </summary>
    Private Sub ComboBoxEx6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx6.SelectedIndexChanged

        ComboBoxEx7.Items.Clear()
        ComboBoxEx8.Items.Clear()
        ComboBoxEx9.Items.Clear()
        ComboBoxEx10.Items.Clear()
        ComboBoxEx7.Visible = False
        ComboBoxEx8.Visible = False
        ComboBoxEx9.Visible = False
        ComboBoxEx10.Visible = False
        ComboBoxEx18.Visible = False
        ComboBoxEx19.Visible = False
        ComboBoxEx20.Visible = False

        If useBGR = 1 Then
            ' Level number 5 and the leading number of the ComboBoxEx6 entry are passed to
            ' fillComboBoxBGR.
            fillComboBoxBGR(5, Val(ComboBoxEx6.Text))

            Dim lastSplit() As String = Split(ComboBoxEx6.Text, "/")
            If lastSplit.Length > 3 Then
                ' Slot 6 holds the complete level 5 entry; an incomplete entry blanks slots 3 and
                ' 6 through 9.
                checkStrDrawerIDs(6) = lastSplit(0) & "/" & lastSplit(2) & "/" & lastSplit(3)
                ComboBoxEx16.Text = lastSplit(1)
                If customerView Then
                    ComboBoxEx17.Visible = True
                End If
            Else


                ' Slots 1, 2, 4 and 5 keep the choices of levels 1 to 4.
                checkStrDrawerIDs(3) = ""
                checkStrDrawerIDs(6) = ""
                checkStrDrawerIDs(7) = ""
                checkStrDrawerIDs(8) = ""
                checkStrDrawerIDs(9) = ""

                ComboBoxEx7.Text = ""
                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""

                ComboBoxEx8.Visible = False
                ComboBoxEx9.Visible = False
                ComboBoxEx10.Visible = False
                ComboBoxEx18.Visible = False
                ComboBoxEx19.Visible = False
                ComboBoxEx20.Visible = False

                Dim lastSplit2() As String = Split(ComboBoxEx6.Text, "/")
                If lastSplit2.Length > 1 Then
                    ComboBoxEx16.Text = lastSplit2(1)
                Else
                    ComboBoxEx16.Text = ComboBoxEx6.Text
                End If

                ComboBoxEx17.Text = ""
                ComboBoxEx18.Text = ""
                ComboBoxEx19.Text = ""
                ComboBoxEx20.Text = ""

                Exit Sub
            End If

        Else
            selectList()
            fillGrid()

        End If
    End Sub

    ''' <summary>
    ''' Reverse lookup for ComboBoxEx7. It is active only while visible.
    ''' </summary>
    Private Sub ComboBoxEx17_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx17.SelectedIndexChanged
        If ComboBoxEx17.Visible = True Then
            ' An empty value also blanks the texts of ComboBoxEx18 and ComboBoxEx19 before
            ' emptying the level-6 entry.
            If ComboBoxEx17.Text = "" Then
                ComboBoxEx18.Text = ""
                ComboBoxEx19.Text = ""
                ComboBoxEx18.Visible = False
                ComboBoxEx7.Text = ""
                Exit Sub
            End If
            For u = 0 To ComboBoxEx7.Items.Count - 1
                If ComboBoxEx7.Items.Item(u).Contains("/" & ComboBoxEx17.Text & "/") = True And ComboBoxEx17.Text <> "" Then
                    ComboBoxEx7.Text = ComboBoxEx7.Items.Item(u)
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Level 6 handler. It is the deepest handler here and resets only ComboBoxEx8 to ComboBoxEx10
    ''' and their second-segment boxes.
    ''' </summary>
    Private Sub ComboBoxEx7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx7.SelectedIndexChanged

        ComboBoxEx8.Items.Clear()
        ComboBoxEx9.Items.Clear()
        ComboBoxEx10.Items.Clear()

        ComboBoxEx8.Visible = False
        ComboBoxEx9.Visible = False
        ComboBoxEx10.Visible = False
        ComboBoxEx19.Visible = False
        ComboBoxEx20.Visible = False

        If useBGR = 1 Then

            ' Level number 6 and the leading number of the ComboBoxEx7 entry are passed to
            ' fillComboBoxBGR.
            fillComboBoxBGR(6, Val(ComboBoxEx7.Text))

            Dim lastSplit() As String = Split(ComboBoxEx7.Text, "/")
            If lastSplit.Length > 3 Then
                ' Slot 3 holds the complete level 6 entry. In the incomplete branch, slot 3 is
                ' blanked along with slots 7 through 9.
                checkStrDrawerIDs(3) = lastSplit(0) & "/" & lastSplit(2) & "/" & lastSplit(3)
                ComboBoxEx17.Text = lastSplit(1)
                If customerView Then
                    ComboBoxEx18.Visible = True
                End If
            Else

                ' Slots 1, 2, 4, 5 and 6 keep the choices of the five levels above.
                checkStrDrawerIDs(3) = ""
                checkStrDrawerIDs(7) = ""
                checkStrDrawerIDs(8) = ""
                checkStrDrawerIDs(9) = ""


                ComboBoxEx8.Text = ""
                ComboBoxEx9.Text = ""
                ComboBoxEx10.Text = ""

                ComboBoxEx9.Visible = False
                ComboBoxEx10.Visible = False
                ComboBoxEx19.Visible = False
                ComboBoxEx20.Visible = False

                Dim lastSplit2() As String = Split(ComboBoxEx7.Text, "/")
                If lastSplit2.Length > 1 Then
                    ComboBoxEx17.Text = lastSplit2(1)
                Else
                    ComboBoxEx17.Text = ComboBoxEx7.Text
                End If

                ComboBoxEx18.Text = ""
                ComboBoxEx19.Text = ""
                ComboBoxEx20.Text = ""

                Exit Sub
            End If



        Else
            selectList()
            fillGrid()

        End If
    End Sub

    ''' <summary>
    ''' Reverse lookup for ComboBoxEx8. It is active only while visible.
    ''' </summary>
    Private Sub ComboBoxEx18_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx18.SelectedIndexChanged
        If ComboBoxEx18.Visible = True Then
            ' Clearing the value blanks and hides ComboBoxEx19 and empties the ComboBoxEx8 entry.
            If ComboBoxEx18.Text = "" Then
                ComboBoxEx19.Text = ""
                ComboBoxEx19.Visible = False
                ComboBoxEx8.Text = ""
                Exit Sub
            End If
            ' This is the same whole-segment match between slashes, and the last matching
            ' ComboBoxEx8 entry wins.
            For u = 0 To ComboBoxEx8.Items.Count - 1
                If ComboBoxEx8.Items.Item(u).Contains("/" & ComboBoxEx18.Text & "/") = True And ComboBoxEx18.Text <> "" Then
                    ComboBoxEx8.Text = ComboBoxEx8.Items.Item(u)
                End If
            Next
        End If


    End Sub


End Class
