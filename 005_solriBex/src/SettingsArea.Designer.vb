' Plain designer part of SettingsArea: creates the form's declared controls, sets what the code reads, lays them out
' simply, as the other settings dialogs, with no control over another.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SettingsArea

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
        Me.ButtonX2 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.ExpandableSplitter2 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ViewportLayout1 = New devDept.Eyeshot.ViewportLayout()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CheckedListBox1 = New CheckedListBox()
        Me.ComboBox1 = New ComboBox()
        Me.SuspendLayout()
        ' Laid out as the other settings dialogs: the grid on the left (Panel1), the preview on the right above (Panel2,
        ' the viewport with the setting's picture at its right edge), the help text below it with the buttons under it.
        ' ListBox1 and CheckedListBox1 take the help text's place when a row calls for them (DataGridView1_CellEnter);
        ' ComboBox1, the pattern type filter, shows beside the buttons with CheckedListBox1.
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Size = New System.Drawing.Size(360, 599)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Description.Name = "Description"
        Me.Description.HeaderText = "Description"
        Me.DataGridView1.Columns.Add(Me.Description)
        Me.Value.Name = "Value"
        Me.Value.HeaderText = "Value"
        Me.DataGridView1.Columns.Add(Me.Value)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ExpandableSplitter1.Size = New System.Drawing.Size(6, 599)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Size = New System.Drawing.Size(543, 400)
        Me.ViewportLayout1.Name = "ViewportLayout1"
        Me.ViewportLayout1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Controls.Add(Me.ViewportLayout1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Right
        Me.PictureBox1.Size = New System.Drawing.Size(100, 400)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.ExpandableSplitter2.Name = "ExpandableSplitter2"
        Me.ExpandableSplitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.ExpandableSplitter2.Size = New System.Drawing.Size(543, 6)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Location = New System.Drawing.Point(366, 406)
        Me.RichTextBox1.Size = New System.Drawing.Size(543, 156)
        Me.RichTextBox1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Location = Me.RichTextBox1.Location
        Me.ListBox1.Size = Me.RichTextBox1.Size
        Me.ListBox1.Anchor = Me.RichTextBox1.Anchor
        Me.ListBox1.Visible = False
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Location = Me.RichTextBox1.Location
        Me.CheckedListBox1.Size = Me.RichTextBox1.Size
        Me.CheckedListBox1.Anchor = Me.RichTextBox1.Anchor
        Me.CheckedListBox1.Visible = False
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Location = New System.Drawing.Point(372, 568)
        Me.ComboBox1.Size = New System.Drawing.Size(200, 24)
        Me.ComboBox1.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.ComboBox1.Visible = False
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
        ' Docked controls are laid out from the last added to the first: Panel1 takes the left, the splitter beside it,
        ' then Panel2 the top of the rest and its splitter below it.
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.CheckedListBox1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.ButtonX2)
        Me.Controls.Add(Me.ButtonX1)
        Me.Controls.Add(Me.ExpandableSplitter2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ExpandableSplitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "SettingsArea"
        Me.Text = "Einstellungen Bereich"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
