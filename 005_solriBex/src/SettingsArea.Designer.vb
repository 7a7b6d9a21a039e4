' Plain designer part of SettingsArea: creates the form's declared controls, sets what the code reads, lays them out
' simply (controls in a grid inside the container declared before them, items in the item host declared before them).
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
        Me.ButtonX2.Text = "ButtonX2"
        Me.ButtonX2.Name = "ButtonX2"
        Me.ButtonX2.Location = New System.Drawing.Point(10, 10)
        Me.ButtonX2.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ButtonX2)
        Me.ButtonX1.Text = "ButtonX1"
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Location = New System.Drawing.Point(160, 10)
        Me.ButtonX1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ButtonX1)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Location = New System.Drawing.Point(310, 10)
        Me.RichTextBox1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.RichTextBox1)
        Me.ExpandableSplitter2.Name = "ExpandableSplitter2"
        Me.Controls.Add(Me.ExpandableSplitter2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Location = New System.Drawing.Point(460, 210)
        Me.Panel2.Size = New System.Drawing.Size(300, 200)
        Me.Controls.Add(Me.Panel2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox1.Size = New System.Drawing.Size(140, 24)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.ViewportLayout1.Name = "ViewportLayout1"
        Me.ViewportLayout1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.ViewportLayout1)
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.Panel2.Controls.Add(Me.ExpandableSplitter1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Location = New System.Drawing.Point(610, 210)
        Me.Panel1.Size = New System.Drawing.Size(420, 200)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Controls.Add(Me.Panel1)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Location = New System.Drawing.Point(10, 10)
        Me.DataGridView1.Size = New System.Drawing.Size(140, 24)
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Location = New System.Drawing.Point(160, 10)
        Me.ListBox1.Size = New System.Drawing.Size(140, 24)
        Me.Panel1.Controls.Add(Me.ListBox1)
        Me.Description.Name = "Description"
        Me.Description.HeaderText = "Description"
        Me.DataGridView1.Columns.Add(Me.Description)
        Me.Value.Name = "Value"
        Me.Value.HeaderText = "Value"
        Me.DataGridView1.Columns.Add(Me.Value)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Location = New System.Drawing.Point(310, 10)
        Me.CheckedListBox1.Size = New System.Drawing.Size(140, 24)
        Me.Panel1.Controls.Add(Me.CheckedListBox1)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Location = New System.Drawing.Point(460, 10)
        Me.ComboBox1.Size = New System.Drawing.Size(140, 24)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Name = "SettingsArea"
        Me.Text = "SettingsArea"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
