' Plain designer part of SettingsFront: creates the form's declared controls, sets what the code reads, lays them out
' simply (controls in a grid inside the container declared before them, items in the item host declared before them).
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
        Me.ViewportLayout1.Name = "ViewportLayout1"
        Me.ViewportLayout1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.ViewportLayout1)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Location = New System.Drawing.Point(10, 10)
        Me.DataGridView1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.DataGridView1)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Location = New System.Drawing.Point(160, 10)
        Me.RichTextBox1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.RichTextBox1)
        Me.ButtonX2.Text = "ButtonX2"
        Me.ButtonX2.Name = "ButtonX2"
        Me.ButtonX2.Location = New System.Drawing.Point(310, 10)
        Me.ButtonX2.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ButtonX2)
        Me.ButtonX1.Text = "ButtonX1"
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Location = New System.Drawing.Point(460, 10)
        Me.ButtonX1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ButtonX1)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Location = New System.Drawing.Point(610, 10)
        Me.ListBox1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ListBox1)
        Me.Description.Name = "Description"
        Me.Description.HeaderText = "Description"
        Me.DataGridView1.Columns.Add(Me.Description)
        Me.Value.Name = "Value"
        Me.Value.HeaderText = "Value"
        Me.DataGridView1.Columns.Add(Me.Value)
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Name = "SettingsFront"
        Me.Text = "SettingsFront"
        Me.ViewportLayout1.SendToBack()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
