''' <summary>
''' The program's message window (TelteDex2017.showMsgTelteDex): message, optional link, optional
''' input box for a code (TextBox1), and OK or Yes/No.
''' </summary>
Public Class MsgForm
    Inherits Form

    Friend WithEvents Label1 As New Label
    Friend WithEvents LinkLabel1 As New LinkLabel
    Friend WithEvents TextBox1 As New TextBox
    Friend WithEvents Button1 As New Button
    Friend WithEvents Button2 As New Button
    Private linkAddress As String = ""

    Public Sub New()
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.TopMost = True
        Label1.SetBounds(12, 12, 460, 120)
        LinkLabel1.SetBounds(12, 136, 460, 20)
        TextBox1.SetBounds(12, 160, 460, 22)
        Button1.SetBounds(316, 192, 75, 26)
        Button2.SetBounds(397, 192, 75, 26)
        Controls.AddRange({Label1, LinkLabel1, TextBox1, Button1, Button2})
        Me.ClientSize = New Size(484, 228)
        Me.AcceptButton = Button1
    End Sub

    Public Sub showMessage(msgStr As String, titleStr As String, onlyOK As Boolean, linkText As String, linkAddressIN As String, withInput As Boolean)
        Me.Text = titleStr
        Label1.Text = msgStr
        linkAddress = linkAddressIN
        LinkLabel1.Text = If(linkText <> "", linkText, linkAddressIN)
        LinkLabel1.Visible = LinkLabel1.Text <> ""
        TextBox1.Text = ""
        TextBox1.Visible = withInput
        If onlyOK Then
            Button1.Text = "OK"
            Button1.DialogResult = DialogResult.OK
            Button2.Visible = False
        Else
            Button1.Text = cabConstants.msgJa
            Button1.DialogResult = DialogResult.Yes
            Button2.Text = cabConstants.msgNein
            Button2.DialogResult = DialogResult.No
            Button2.Visible = True
        End If
        Me.ShowDialog()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If linkAddress.StartsWith("http") Then Process.Start(linkAddress)
    End Sub
End Class
