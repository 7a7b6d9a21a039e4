' Plain designer part of ImportHardware: creates the form's declared controls, sets what the code reads, lays them out
' simply (controls in a grid inside the container declared before them, items in the item host declared before them).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ImportHardware

    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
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
        Me.DataGridView1 = New DataGridView()
        Me.CheckBoxX1 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX2 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX3 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX4 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX5 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX6 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX7 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX8 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX9 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBoxX10 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CheckBox1 = New CheckBox()
        Me.CheckBox2 = New CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Location = New System.Drawing.Point(10, 130)
        Me.DataGridView1.Size = New System.Drawing.Size(980, 560)
        Me.Controls.Add(Me.DataGridView1)
        Me.CheckBoxX1.Text = "Topfband"
        Me.CheckBoxX1.Name = "CheckBoxX1"
        Me.CheckBoxX1.Location = New System.Drawing.Point(160, 10)
        Me.CheckBoxX1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBoxX1)
        Me.CheckBoxX2.Text = "Auszug"
        Me.CheckBoxX2.Name = "CheckBoxX2"
        Me.CheckBoxX2.Location = New System.Drawing.Point(310, 10)
        Me.CheckBoxX2.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBoxX2)
        Me.CheckBoxX3.Text = "Sockelfuss"
        Me.CheckBoxX3.Name = "CheckBoxX3"
        Me.CheckBoxX3.Location = New System.Drawing.Point(460, 10)
        Me.CheckBoxX3.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBoxX3)
        Me.CheckBoxX4.Text = "Blende"
        Me.CheckBoxX4.Name = "CheckBoxX4"
        Me.CheckBoxX4.Location = New System.Drawing.Point(610, 10)
        Me.CheckBoxX4.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBoxX4)
        Me.CheckBoxX5.Text = "Klappe"
        Me.CheckBoxX5.Name = "CheckBoxX5"
        Me.CheckBoxX5.Location = New System.Drawing.Point(10, 40)
        Me.CheckBoxX5.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBoxX5)
        Me.CheckBoxX6.Text = "Verbinder"
        Me.CheckBoxX6.Name = "CheckBoxX6"
        Me.CheckBoxX6.Location = New System.Drawing.Point(160, 40)
        Me.CheckBoxX6.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBoxX6)
        Me.CheckBoxX7.Text = "Konstruktion"
        Me.CheckBoxX7.Name = "CheckBoxX7"
        Me.CheckBoxX7.Location = New System.Drawing.Point(310, 40)
        Me.CheckBoxX7.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBoxX7)
        Me.CheckBoxX8.Text = "Bohrbild"
        Me.CheckBoxX8.Name = "CheckBoxX8"
        Me.CheckBoxX8.Location = New System.Drawing.Point(460, 40)
        Me.CheckBoxX8.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBoxX8)
        Me.CheckBoxX9.Text = "Schiebetür"
        Me.CheckBoxX9.Name = "CheckBoxX9"
        Me.CheckBoxX9.Location = New System.Drawing.Point(610, 40)
        Me.CheckBoxX9.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBoxX9)
        Me.CheckBoxX10.Text = "Kleiderstange"
        Me.CheckBoxX10.Name = "CheckBoxX10"
        Me.CheckBoxX10.Location = New System.Drawing.Point(10, 70)
        Me.CheckBoxX10.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBoxX10)
        Me.CheckBox1.Text = "Alle"
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Location = New System.Drawing.Point(160, 70)
        Me.CheckBox1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBox1)
        Me.CheckBox2.Text = "Familie"
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Location = New System.Drawing.Point(310, 70)
        Me.CheckBox2.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBox2)
        Me.Label1.Text = "0"
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(460, 70)
        Me.Label1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.Label1)
        Me.ButtonX1.Text = "Import"
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Location = New System.Drawing.Point(610, 70)
        Me.ButtonX1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ButtonX1)
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Name = "ImportHardware"
        Me.Text = "Beschläge importieren"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
