' Responds to input on the form. Choosing a drawer (drawID 11) or hinge (drawID 12) copies that
' item's hole list into createDrawer or createHinge, then redraws. Typing in ComboBoxEx1 or
' ComboBoxEx2 stores the matching item index in patternFound or connectionFound, or -1 if none
' matches. The checkbox and the two size boxes also trigger redrawAll.
Partial Public Class VerticalDetails
    Inherits System.Windows.Forms.Form

    Private Sub ComboBoxEx5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx5.SelectedIndexChanged
        If drawID = 11 Then
            ' Text such as "300/150" puts 300 in TextBoxX8 and 150 in TextBoxX7. Without a "/"
            ' both boxes keep their old values.
            Dim splitCombo As String() = Split(ComboBoxEx4.Text, "/")
            If UBound(splitCombo) >= 1 Then
                TextBoxX8.Text = splitCombo(0)
                TextBoxX7.Text = splitCombo(1)
            End If

            For Each cabDrawers In globalVars.cabCNCDrawersList
                ' The last drawer that matches name, depth and height wins. Its holes are copied
                ' into a new list.
                If cabDrawers.drawerName = ComboBoxEx5.Text And cabDrawers.drawerMinDepth = Val(TextBoxX8.Text) And cabDrawers.drawerMinHeight = Val(TextBoxX7.Text) Then
                    createDrawer = New List(Of cncHoles)(cabDrawers.drawerHoles)
                End If
            Next
            redrawAll()
        ElseIf drawID = 12 Then
            For Each cabHinges In globalVars.cabCNCHingesList
                If cabHinges.hingeName = ComboBoxEx5.Text Then
                    ' hingeType counts from 1, so type 1 selects item 0 of ComboBoxEx4.
                    ComboBoxEx4.Text = CStr(ComboBoxEx4.Items.Item(cabHinges.hingeType - 1))
                    createHinge = New List(Of cncHoles)(cabHinges.hingeHoles)
                End If
            Next
            redrawAll()
        End If

    End Sub

    Private Sub ComboBoxEx1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx1.SelectedIndexChanged
        patternFound = ComboBoxEx1.SelectedIndex
    End Sub
    Private Sub ComboBoxEx1_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxEx1.TextChanged
        patternFound = -1
        ' The loop does not stop at a match, so duplicate items leave the last index.
        For i = 0 To ComboBoxEx1.Items.Count - 1
            If ComboBoxEx1.Items.Item(i) = ComboBoxEx1.Text Then
                patternFound = i
            End If
        Next
    End Sub
    Private Sub ComboBoxEx2_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxEx2.TextChanged
        connectionFound = -1
        For i = 0 To ComboBoxEx2.Items.Count - 1
            If ComboBoxEx2.Items.Item(i) = ComboBoxEx2.Text Then
                connectionFound = i
            End If
        Next
    End Sub

    Private Sub CheckBoxX2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX2.CheckedChanged
        redrawAll()
    End Sub

    Private Sub TextBoxX8_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX8.TextChanged
        ' Typing "300" redraws only once the value passes 50, not at "3" or "30".
        If Val(TextBoxX8.Text) > 50 Then
            redrawAll()
        End If
    End Sub

    Private Sub TextBoxX7_TextChanged(sender As Object, e As EventArgs) Handles TextBoxX7.TextChanged
        If Val(TextBoxX7.Text) > 0 Then
            redrawAll()
        End If
    End Sub

    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click

    End Sub
End Class
