' Plain designer part of SettingsFront: creates the form's declared controls, sets what the code reads, lays them out
' simply, as the other settings dialogs, with no control over another.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SettingsFront

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ViewportLayout1 = New devDept.Eyeshot.ViewportLayout()
        Me.DataGridView1 = New DataGridView()
        Me.RichTextBox1 = New RichTextBox()
        Me.ButtonX2 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.ListBox1 = New ListBox()
        Me.Description = New DataGridViewTextBoxColumn()
        Me.Value = New DataGridViewTextBoxColumn()
        Me.SuspendLayout()
        ' The grid on the left, the preview above the help text on the right, the buttons under the help text; ListBox1
        ' takes the help text's place when a row calls for it (DataGridView1_CellEnter). The grid must show its rows:
        ' Mono's DataGridView cannot move the current cell in a grid that shows none.
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DataGridView1.Size = New System.Drawing.Size(360, 599)
        Me.Description.Name = "Description"
        Me.Description.HeaderText = "Description"
        Me.DataGridView1.Columns.Add(Me.Description)
        Me.Value.Name = "Value"
        Me.Value.HeaderText = "Value"
        Me.DataGridView1.Columns.Add(Me.Value)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.ViewportLayout1.Name = "ViewportLayout1"
        Me.ViewportLayout1.Location = New System.Drawing.Point(366, 0)
        Me.ViewportLayout1.Size = New System.Drawing.Size(543, 400)
        Me.ViewportLayout1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Location = New System.Drawing.Point(366, 406)
        Me.RichTextBox1.Size = New System.Drawing.Size(543, 156)
        Me.RichTextBox1.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Location = Me.RichTextBox1.Location
        Me.ListBox1.Size = Me.RichTextBox1.Size
        Me.ListBox1.Anchor = Me.RichTextBox1.Anchor
        Me.ListBox1.Visible = False
        Me.ButtonX2.Text = "Abbrechen"
        Me.ButtonX2.Name = "ButtonX2"
        Me.ButtonX2.Location = New System.Drawing.Point(723, 568)
        Me.ButtonX2.Size = New System.Drawing.Size(85, 24)
        Me.ButtonX2.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.ButtonX1.Text = "Sichern"
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Location = New System.Drawing.Point(814, 568)
        Me.ButtonX1.Size = New System.Drawing.Size(85, 24)
        Me.ButtonX1.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.ClientSize = New System.Drawing.Size(909, 599)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.ButtonX2)
        Me.Controls.Add(Me.ButtonX1)
        Me.Controls.Add(Me.ViewportLayout1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "SettingsFront"
        Me.Text = "Einstellungen - Front"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
