<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class wizzardAuszug
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(wizzardAuszug))
        Me.DataGridViewX1 = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.ComboBoxEx1 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx2 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx3 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx4 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx5 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx6 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx7 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx8 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx9 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx10 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboBoxEx11 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx12 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx13 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx14 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx15 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx16 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx17 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx18 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx19 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxEx20 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        CType(Me.DataGridViewX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewX1
        '
        Me.DataGridViewX1.AllowUserToAddRows = False
        Me.DataGridViewX1.AllowUserToDeleteRows = False
        Me.DataGridViewX1.BackgroundColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewX1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewX1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewX1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewX1.EnableHeadersVisualStyles = False
        Me.DataGridViewX1.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.DataGridViewX1.Location = New System.Drawing.Point(12, 111)
        Me.DataGridViewX1.Name = "DataGridViewX1"
        Me.DataGridViewX1.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewX1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewX1.Size = New System.Drawing.Size(1116, 474)
        Me.DataGridViewX1.TabIndex = 0
        '
        'ComboBoxEx1
        '
        Me.ComboBoxEx1.DisplayMember = "Text"
        Me.ComboBoxEx1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx1.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx1.FormattingEnabled = True
        Me.ComboBoxEx1.ItemHeight = 14
        Me.ComboBoxEx1.Location = New System.Drawing.Point(12, 36)
        Me.ComboBoxEx1.Name = "ComboBoxEx1"
        Me.ComboBoxEx1.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx1.TabIndex = 1
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(13, 13)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(75, 23)
        Me.LabelX1.TabIndex = 2
        Me.LabelX1.Text = "Hauptgruppe"
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(239, 13)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(75, 23)
        Me.LabelX2.TabIndex = 4
        Me.LabelX2.Text = "LabelX2"
        Me.LabelX2.Visible = False
        '
        'ComboBoxEx2
        '
        Me.ComboBoxEx2.DisplayMember = "Text"
        Me.ComboBoxEx2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx2.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx2.FormattingEnabled = True
        Me.ComboBoxEx2.ItemHeight = 14
        Me.ComboBoxEx2.Location = New System.Drawing.Point(238, 36)
        Me.ComboBoxEx2.Name = "ComboBoxEx2"
        Me.ComboBoxEx2.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx2.TabIndex = 3
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(465, 13)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(75, 23)
        Me.LabelX3.TabIndex = 6
        Me.LabelX3.Text = "LabelX3"
        '
        'ComboBoxEx3
        '
        Me.ComboBoxEx3.DisplayMember = "Text"
        Me.ComboBoxEx3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx3.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx3.FormattingEnabled = True
        Me.ComboBoxEx3.ItemHeight = 14
        Me.ComboBoxEx3.Location = New System.Drawing.Point(464, 36)
        Me.ComboBoxEx3.Name = "ComboBoxEx3"
        Me.ComboBoxEx3.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx3.TabIndex = 5
        '
        'LabelX4
        '
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(692, 13)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(75, 23)
        Me.LabelX4.TabIndex = 8
        Me.LabelX4.Text = "LabelX4"
        '
        'ComboBoxEx4
        '
        Me.ComboBoxEx4.DisplayMember = "Text"
        Me.ComboBoxEx4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx4.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx4.FormattingEnabled = True
        Me.ComboBoxEx4.ItemHeight = 14
        Me.ComboBoxEx4.Location = New System.Drawing.Point(691, 36)
        Me.ComboBoxEx4.Name = "ComboBoxEx4"
        Me.ComboBoxEx4.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx4.TabIndex = 7
        '
        'LabelX5
        '
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(919, 13)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(75, 23)
        Me.LabelX5.TabIndex = 10
        Me.LabelX5.Text = "LabelX5"
        '
        'ComboBoxEx5
        '
        Me.ComboBoxEx5.DisplayMember = "Text"
        Me.ComboBoxEx5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx5.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx5.FormattingEnabled = True
        Me.ComboBoxEx5.ItemHeight = 14
        Me.ComboBoxEx5.Location = New System.Drawing.Point(918, 36)
        Me.ComboBoxEx5.Name = "ComboBoxEx5"
        Me.ComboBoxEx5.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx5.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx5.TabIndex = 9
        '
        'LabelX6
        '
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Location = New System.Drawing.Point(13, 62)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(75, 23)
        Me.LabelX6.TabIndex = 20
        Me.LabelX6.Text = "LabelX6"
        '
        'ComboBoxEx6
        '
        Me.ComboBoxEx6.DisplayMember = "Text"
        Me.ComboBoxEx6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx6.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx6.FormattingEnabled = True
        Me.ComboBoxEx6.ItemHeight = 14
        Me.ComboBoxEx6.Location = New System.Drawing.Point(12, 85)
        Me.ComboBoxEx6.Name = "ComboBoxEx6"
        Me.ComboBoxEx6.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx6.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx6.TabIndex = 19
        '
        'LabelX7
        '
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Location = New System.Drawing.Point(239, 62)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(75, 23)
        Me.LabelX7.TabIndex = 18
        Me.LabelX7.Text = "LabelX7"
        '
        'ComboBoxEx7
        '
        Me.ComboBoxEx7.DisplayMember = "Text"
        Me.ComboBoxEx7.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx7.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx7.FormattingEnabled = True
        Me.ComboBoxEx7.ItemHeight = 14
        Me.ComboBoxEx7.Location = New System.Drawing.Point(238, 85)
        Me.ComboBoxEx7.Name = "ComboBoxEx7"
        Me.ComboBoxEx7.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx7.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx7.TabIndex = 17
        '
        'LabelX8
        '
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Location = New System.Drawing.Point(465, 62)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(75, 23)
        Me.LabelX8.TabIndex = 16
        Me.LabelX8.Text = "LabelX8"
        '
        'ComboBoxEx8
        '
        Me.ComboBoxEx8.DisplayMember = "Text"
        Me.ComboBoxEx8.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx8.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx8.FormattingEnabled = True
        Me.ComboBoxEx8.ItemHeight = 14
        Me.ComboBoxEx8.Location = New System.Drawing.Point(464, 85)
        Me.ComboBoxEx8.Name = "ComboBoxEx8"
        Me.ComboBoxEx8.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx8.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx8.TabIndex = 15
        '
        'LabelX9
        '
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Location = New System.Drawing.Point(692, 62)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(75, 23)
        Me.LabelX9.TabIndex = 14
        Me.LabelX9.Text = "LabelX9"
        '
        'ComboBoxEx9
        '
        Me.ComboBoxEx9.DisplayMember = "Text"
        Me.ComboBoxEx9.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx9.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx9.FormattingEnabled = True
        Me.ComboBoxEx9.ItemHeight = 14
        Me.ComboBoxEx9.Location = New System.Drawing.Point(691, 85)
        Me.ComboBoxEx9.Name = "ComboBoxEx9"
        Me.ComboBoxEx9.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx9.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx9.TabIndex = 13
        '
        'LabelX10
        '
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Location = New System.Drawing.Point(920, 62)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(75, 23)
        Me.LabelX10.TabIndex = 12
        Me.LabelX10.Text = "LabelX10"
        '
        'ComboBoxEx10
        '
        Me.ComboBoxEx10.DisplayMember = "Text"
        Me.ComboBoxEx10.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx10.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx10.FormattingEnabled = True
        Me.ComboBoxEx10.ItemHeight = 14
        Me.ComboBoxEx10.Location = New System.Drawing.Point(919, 85)
        Me.ComboBoxEx10.Name = "ComboBoxEx10"
        Me.ComboBoxEx10.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx10.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx10.TabIndex = 11
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(13, 606)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(114, 17)
        Me.CheckBox1.TabIndex = 21
        Me.CheckBox1.Text = "Innenschubkasten"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(239, 606)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 22
        Me.TextBox1.Text = "2000"
        Me.TextBox1.Visible = False
        '
        'LabelX11
        '
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Location = New System.Drawing.Point(345, 606)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(75, 23)
        Me.LabelX11.TabIndex = 23
        Me.LabelX11.Text = "Höhe"
        Me.LabelX11.Visible = False
        '
        'LabelX12
        '
        '
        '
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Location = New System.Drawing.Point(532, 606)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(75, 23)
        Me.LabelX12.TabIndex = 25
        Me.LabelX12.Text = "Tiefe"
        Me.LabelX12.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(426, 606)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 24
        Me.TextBox2.Text = "5000"
        Me.TextBox2.Visible = False
        '
        'LabelX13
        '
        '
        '
        '
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Location = New System.Drawing.Point(699, 603)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(75, 23)
        Me.LabelX13.TabIndex = 27
        Me.LabelX13.Text = "Breite"
        Me.LabelX13.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(593, 603)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(100, 20)
        Me.TextBox3.TabIndex = 26
        Me.TextBox3.Text = "4500"
        Me.TextBox3.Visible = False
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(1052, 603)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 28
        Me.Button1.Text = "Speichern"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboBoxEx11
        '
        Me.ComboBoxEx11.DisplayMember = "Text"
        Me.ComboBoxEx11.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx11.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx11.FormattingEnabled = True
        Me.ComboBoxEx11.ItemHeight = 14
        Me.ComboBoxEx11.Location = New System.Drawing.Point(13, 36)
        Me.ComboBoxEx11.Name = "ComboBoxEx11"
        Me.ComboBoxEx11.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx11.Sorted = True
        Me.ComboBoxEx11.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx11.TabIndex = 38
        '
        'ComboBoxEx12
        '
        Me.ComboBoxEx12.DisplayMember = "Text"
        Me.ComboBoxEx12.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx12.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx12.FormattingEnabled = True
        Me.ComboBoxEx12.ItemHeight = 14
        Me.ComboBoxEx12.Location = New System.Drawing.Point(237, 36)
        Me.ComboBoxEx12.Name = "ComboBoxEx12"
        Me.ComboBoxEx12.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx12.Sorted = True
        Me.ComboBoxEx12.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx12.TabIndex = 37
        '
        'ComboBoxEx13
        '
        Me.ComboBoxEx13.DisplayMember = "Text"
        Me.ComboBoxEx13.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx13.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx13.FormattingEnabled = True
        Me.ComboBoxEx13.ItemHeight = 14
        Me.ComboBoxEx13.Location = New System.Drawing.Point(465, 36)
        Me.ComboBoxEx13.Name = "ComboBoxEx13"
        Me.ComboBoxEx13.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx13.Sorted = True
        Me.ComboBoxEx13.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx13.TabIndex = 36
        '
        'ComboBoxEx14
        '
        Me.ComboBoxEx14.DisplayMember = "Text"
        Me.ComboBoxEx14.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx14.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx14.FormattingEnabled = True
        Me.ComboBoxEx14.ItemHeight = 14
        Me.ComboBoxEx14.Location = New System.Drawing.Point(691, 36)
        Me.ComboBoxEx14.Name = "ComboBoxEx14"
        Me.ComboBoxEx14.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx14.Sorted = True
        Me.ComboBoxEx14.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx14.TabIndex = 35
        '
        'ComboBoxEx15
        '
        Me.ComboBoxEx15.DisplayMember = "Text"
        Me.ComboBoxEx15.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx15.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx15.FormattingEnabled = True
        Me.ComboBoxEx15.ItemHeight = 14
        Me.ComboBoxEx15.Location = New System.Drawing.Point(917, 36)
        Me.ComboBoxEx15.Name = "ComboBoxEx15"
        Me.ComboBoxEx15.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx15.Sorted = True
        Me.ComboBoxEx15.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx15.TabIndex = 34
        '
        'ComboBoxEx16
        '
        Me.ComboBoxEx16.DisplayMember = "Text"
        Me.ComboBoxEx16.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx16.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx16.FormattingEnabled = True
        Me.ComboBoxEx16.ItemHeight = 14
        Me.ComboBoxEx16.Location = New System.Drawing.Point(12, 85)
        Me.ComboBoxEx16.Name = "ComboBoxEx16"
        Me.ComboBoxEx16.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx16.Sorted = True
        Me.ComboBoxEx16.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx16.TabIndex = 33
        '
        'ComboBoxEx17
        '
        Me.ComboBoxEx17.DisplayMember = "Text"
        Me.ComboBoxEx17.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx17.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx17.FormattingEnabled = True
        Me.ComboBoxEx17.ItemHeight = 14
        Me.ComboBoxEx17.Location = New System.Drawing.Point(239, 85)
        Me.ComboBoxEx17.Name = "ComboBoxEx17"
        Me.ComboBoxEx17.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx17.Sorted = True
        Me.ComboBoxEx17.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx17.TabIndex = 32
        '
        'ComboBoxEx18
        '
        Me.ComboBoxEx18.DisplayMember = "Text"
        Me.ComboBoxEx18.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx18.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx18.FormattingEnabled = True
        Me.ComboBoxEx18.ItemHeight = 14
        Me.ComboBoxEx18.Location = New System.Drawing.Point(464, 85)
        Me.ComboBoxEx18.Name = "ComboBoxEx18"
        Me.ComboBoxEx18.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx18.Sorted = True
        Me.ComboBoxEx18.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx18.TabIndex = 31
        '
        'ComboBoxEx19
        '
        Me.ComboBoxEx19.DisplayMember = "Text"
        Me.ComboBoxEx19.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx19.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx19.FormattingEnabled = True
        Me.ComboBoxEx19.ItemHeight = 14
        Me.ComboBoxEx19.Location = New System.Drawing.Point(691, 85)
        Me.ComboBoxEx19.Name = "ComboBoxEx19"
        Me.ComboBoxEx19.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx19.Sorted = True
        Me.ComboBoxEx19.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx19.TabIndex = 30
        '
        'ComboBoxEx20
        '
        Me.ComboBoxEx20.DisplayMember = "Text"
        Me.ComboBoxEx20.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx20.ForeColor = System.Drawing.Color.Black
        Me.ComboBoxEx20.FormattingEnabled = True
        Me.ComboBoxEx20.ItemHeight = 14
        Me.ComboBoxEx20.Location = New System.Drawing.Point(920, 85)
        Me.ComboBoxEx20.Name = "ComboBoxEx20"
        Me.ComboBoxEx20.Size = New System.Drawing.Size(211, 20)
        Me.ComboBoxEx20.Sorted = True
        Me.ComboBoxEx20.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ComboBoxEx20.TabIndex = 29
        '
        'wizzardAuszug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1140, 635)
        Me.Controls.Add(Me.ComboBoxEx11)
        Me.Controls.Add(Me.ComboBoxEx12)
        Me.Controls.Add(Me.ComboBoxEx13)
        Me.Controls.Add(Me.ComboBoxEx14)
        Me.Controls.Add(Me.ComboBoxEx15)
        Me.Controls.Add(Me.ComboBoxEx16)
        Me.Controls.Add(Me.ComboBoxEx17)
        Me.Controls.Add(Me.ComboBoxEx18)
        Me.Controls.Add(Me.ComboBoxEx19)
        Me.Controls.Add(Me.ComboBoxEx20)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LabelX13)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.LabelX12)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.LabelX11)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.LabelX6)
        Me.Controls.Add(Me.ComboBoxEx6)
        Me.Controls.Add(Me.LabelX7)
        Me.Controls.Add(Me.ComboBoxEx7)
        Me.Controls.Add(Me.LabelX8)
        Me.Controls.Add(Me.ComboBoxEx8)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.ComboBoxEx9)
        Me.Controls.Add(Me.LabelX10)
        Me.Controls.Add(Me.ComboBoxEx10)
        Me.Controls.Add(Me.LabelX5)
        Me.Controls.Add(Me.ComboBoxEx5)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.ComboBoxEx4)
        Me.Controls.Add(Me.LabelX3)
        Me.Controls.Add(Me.ComboBoxEx3)
        Me.Controls.Add(Me.LabelX2)
        Me.Controls.Add(Me.ComboBoxEx2)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.ComboBoxEx1)
        Me.Controls.Add(Me.DataGridViewX1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "wizzardAuszug"
        Me.Text = "Auszug wählen"
        CType(Me.DataGridViewX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
