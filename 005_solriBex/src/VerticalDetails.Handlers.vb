Imports DevComponents.DotNetBar

' The handlers of VerticalDetails' controls that the form declares and no code handled yet: the drawer and hinge
' pages (drawDrawerDetails, drawID 11; drawHingeDetails, drawID 12), set up like the other pages of ButtonItem1-10.
Partial Public Class VerticalDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drawer page: ComboBoxEx5 lists the drawer names and ComboBoxEx4 their "depth/height"
    ''' sizes, which is what ComboBoxEx5's handler reads back.
    ''' </summary>
    Private Sub ButtonItem11_Click(sender As Object, e As EventArgs) Handles ButtonItem11.Click
        ComboBoxEx5.Items.Clear()
        ComboBoxEx4.Items.Clear()
        For Each iDrawer As cncDrawers In cabCNCDrawersList
            If Not ComboBoxEx5.Items.Contains(iDrawer.drawerName) Then ComboBoxEx5.Items.Add(iDrawer.drawerName)
            Dim sizeText As String = iDrawer.drawerMinDepth & "/" & iDrawer.drawerMinHeight
            If Not ComboBoxEx4.Items.Contains(sizeText) Then ComboBoxEx4.Items.Add(sizeText)
        Next
        ViewportLayout1.Entities.Clear()
        drawDrawerDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem11.Text
    End Sub

    ''' <summary>
    ''' Hinge page: ComboBoxEx5 lists the hinge names; ComboBoxEx4 keeps its hinge types.
    ''' </summary>
    Private Sub ButtonItem12_Click(sender As Object, e As EventArgs) Handles ButtonItem12.Click
        ComboBoxEx5.Items.Clear()
        For Each iHinge As cncHinges In cabCNCHingesList
            If Not ComboBoxEx5.Items.Contains(iHinge.hingeName) Then ComboBoxEx5.Items.Add(iHinge.hingeName)
        Next
        ViewportLayout1.Entities.Clear()
        drawHingeDetails()
        ViewportLayout1.Refresh()
        ViewportLayout1.Invalidate()
        ButtonX2.Text = ButtonItem12.Text
    End Sub

    ''' <summary>
    ''' On the drawer page the chosen "depth/height" goes into TextBoxX8 and TextBoxX7; on the
    ''' hinge page the chosen hinge type is remembered. Both redraw.
    ''' </summary>
    Private Sub ComboBoxEx4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEx4.SelectedIndexChanged
        If drawID = 11 Then
            Dim splitCombo As String() = Split(ComboBoxEx4.Text, "/")
            If splitCombo.Length > 1 Then
                TextBoxX8.Text = splitCombo(0)
                TextBoxX7.Text = splitCombo(1)
            End If
            redrawAll()
        ElseIf drawID = 12 Then
            hingeTypeSelected = ComboBoxEx4.SelectedIndex
            redrawAll()
        End If
    End Sub

End Class
