' Plain designer part of VerticalDetails: creates the form's declared controls, sets what the code reads, lays them out
' simply (controls in a grid inside the container declared before them, items in the item host declared before them).
Partial Class VerticalDetails


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.ViewportLayout1 = New devDept.Eyeshot.ViewportLayout()
        Me.ButtonX2 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem4 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem5 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem6 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem7 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem8 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxX1 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ButtonItem9 = New DevComponents.DotNetBar.ButtonItem()
        Me.TextBoxX2 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX3 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX4 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX5 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX6 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ComboBoxEx1 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.ComboItem6 = New DevComponents.Editors.ComboItem()
        Me.ButtonX3 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX4 = New DevComponents.DotNetBar.ButtonX()
        Me.ComboBoxEx2 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem7 = New DevComponents.Editors.ComboItem()
        Me.ComboItem8 = New DevComponents.Editors.ComboItem()
        Me.ComboItem9 = New DevComponents.Editors.ComboItem()
        Me.ComboItem10 = New DevComponents.Editors.ComboItem()
        Me.ComboItem11 = New DevComponents.Editors.ComboItem()
        Me.ComboItem12 = New DevComponents.Editors.ComboItem()
        Me.ButtonX5 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonItem10 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxEx3 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem13 = New DevComponents.Editors.ComboItem()
        Me.ComboItem14 = New DevComponents.Editors.ComboItem()
        Me.ComboItem15 = New DevComponents.Editors.ComboItem()
        Me.ComboItem16 = New DevComponents.Editors.ComboItem()
        Me.ComboItem17 = New DevComponents.Editors.ComboItem()
        Me.ComboItem18 = New DevComponents.Editors.ComboItem()
        Me.ButtonX6 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX7 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonItem11 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.CheckBoxX1 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.TextBoxX7 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TextBoxX8 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ComboBoxEx4 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem19 = New DevComponents.Editors.ComboItem()
        Me.ComboItem20 = New DevComponents.Editors.ComboItem()
        Me.ComboItem21 = New DevComponents.Editors.ComboItem()
        Me.ComboItem22 = New DevComponents.Editors.ComboItem()
        Me.ComboItem23 = New DevComponents.Editors.ComboItem()
        Me.ComboItem24 = New DevComponents.Editors.ComboItem()
        Me.CheckBoxX2 = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ButtonItem12 = New DevComponents.DotNetBar.ButtonItem()
        Me.ComboBoxEx5 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboItem25 = New DevComponents.Editors.ComboItem()
        Me.ComboItem26 = New DevComponents.Editors.ComboItem()
        Me.ComboItem27 = New DevComponents.Editors.ComboItem()
        Me.ComboItem28 = New DevComponents.Editors.ComboItem()
        Me.ComboItem29 = New DevComponents.Editors.ComboItem()
        Me.ComboItem30 = New DevComponents.Editors.ComboItem()
        Me.SuspendLayout()
        Me.ButtonX1.Text = "Schließen"
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Location = New System.Drawing.Point(460, 160)
        Me.ButtonX1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ButtonX1)
        Me.ViewportLayout1.Name = "ViewportLayout1"
        Me.ViewportLayout1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.ViewportLayout1)
        Me.ButtonX2.Text = "Ansicht"
        Me.ButtonX2.Name = "ButtonX2"
        Me.ButtonX2.Location = New System.Drawing.Point(10, 10)
        Me.ButtonX2.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ButtonX2)
        Me.ButtonItem1.Text = "Korpus"
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem2.Text = "Mittelseite"
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem3.Text = "Rückwand"
        Me.ButtonItem3.Name = "ButtonItem3"
        Me.ButtonItem4.Text = "Sockel"
        Me.ButtonItem4.Name = "ButtonItem4"
        Me.ButtonItem5.Text = "Blenden"
        Me.ButtonItem5.Name = "ButtonItem5"
        Me.ButtonItem6.Text = "Fachboden"
        Me.ButtonItem6.Name = "ButtonItem6"
        Me.ButtonItem7.Text = "Schubkasten"
        Me.ButtonItem7.Name = "ButtonItem7"
        Me.ButtonItem8.Text = "Front"
        Me.ButtonItem8.Name = "ButtonItem8"
        Me.TextBoxX1.Name = "TextBoxX1"
        Me.TextBoxX1.Location = New System.Drawing.Point(160, 10)
        Me.TextBoxX1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.TextBoxX1)
        Me.ButtonItem9.Text = "Verbinder"
        Me.ButtonItem9.Name = "ButtonItem9"
        Me.TextBoxX2.Name = "TextBoxX2"
        Me.TextBoxX2.Location = New System.Drawing.Point(310, 40)
        Me.TextBoxX2.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.TextBoxX2)
        Me.LabelX1.Text = "dx"
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Location = New System.Drawing.Point(160, 40)
        Me.LabelX1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.LabelX1)
        Me.LabelX2.Text = "dy"
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Location = New System.Drawing.Point(460, 40)
        Me.LabelX2.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.LabelX2)
        Me.TextBoxX3.Name = "TextBoxX3"
        Me.TextBoxX3.Location = New System.Drawing.Point(610, 40)
        Me.TextBoxX3.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.TextBoxX3)
        Me.LabelX3.Text = "dz"
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Location = New System.Drawing.Point(160, 70)
        Me.LabelX3.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.LabelX3)
        Me.TextBoxX4.Name = "TextBoxX4"
        Me.TextBoxX4.Location = New System.Drawing.Point(310, 70)
        Me.TextBoxX4.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.TextBoxX4)
        Me.LabelX4.Text = "Tiefe"
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Location = New System.Drawing.Point(460, 70)
        Me.LabelX4.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.LabelX4)
        Me.TextBoxX5.Name = "TextBoxX5"
        Me.TextBoxX5.Location = New System.Drawing.Point(610, 70)
        Me.TextBoxX5.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.TextBoxX5)
        Me.LabelX5.Text = "Durchmesser"
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Location = New System.Drawing.Point(160, 100)
        Me.LabelX5.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.LabelX5)
        Me.TextBoxX6.Name = "TextBoxX6"
        Me.TextBoxX6.Location = New System.Drawing.Point(310, 100)
        Me.TextBoxX6.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.TextBoxX6)
        Me.ComboBoxEx1.Name = "ComboBoxEx1"
        Me.ComboBoxEx1.Location = New System.Drawing.Point(10, 70)
        Me.ComboBoxEx1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ComboBoxEx1)
        Me.ButtonX3.Text = "+"
        Me.ButtonX3.Name = "ButtonX3"
        Me.ButtonX3.Location = New System.Drawing.Point(460, 100)
        Me.ButtonX3.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ButtonX3)
        Me.ButtonX4.Text = "-"
        Me.ButtonX4.Name = "ButtonX4"
        Me.ButtonX4.Location = New System.Drawing.Point(610, 100)
        Me.ButtonX4.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ButtonX4)
        Me.ComboBoxEx2.Name = "ComboBoxEx2"
        Me.ComboBoxEx2.Location = New System.Drawing.Point(10, 40)
        Me.ComboBoxEx2.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ComboBoxEx2)
        Me.ButtonX5.Text = "Sichern"
        Me.ButtonX5.Name = "ButtonX5"
        Me.ButtonX5.Location = New System.Drawing.Point(310, 160)
        Me.ButtonX5.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ButtonX5)
        Me.ButtonItem10.Text = "Verbindung"
        Me.ButtonItem10.Name = "ButtonItem10"
        Me.ComboBoxEx3.Name = "ComboBoxEx3"
        Me.ComboBoxEx3.Location = New System.Drawing.Point(610, 10)
        Me.ComboBoxEx3.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ComboBoxEx3)
        Me.ButtonX6.Text = "Muster hinzufügen"
        Me.ButtonX6.Name = "ButtonX6"
        Me.ButtonX6.Location = New System.Drawing.Point(10, 160)
        Me.ButtonX6.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ButtonX6)
        Me.ButtonX7.Text = "Muster entfernen"
        Me.ButtonX7.Name = "ButtonX7"
        Me.ButtonX7.Location = New System.Drawing.Point(160, 160)
        Me.ButtonX7.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ButtonX7)
        Me.ButtonItem11.Text = "Bohrbild Schubkasten"
        Me.ButtonItem11.Name = "ButtonItem11"
        Me.LabelX6.Text = "Min. Höhe"
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Location = New System.Drawing.Point(160, 130)
        Me.LabelX6.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.LabelX6)
        Me.CheckBoxX1.Text = "Bohrung spiegeln"
        Me.CheckBoxX1.Name = "CheckBoxX1"
        Me.CheckBoxX1.Location = New System.Drawing.Point(10, 100)
        Me.CheckBoxX1.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBoxX1)
        Me.LabelX7.Text = "Min. Tiefe"
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Location = New System.Drawing.Point(460, 130)
        Me.LabelX7.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.LabelX7)
        Me.TextBoxX7.Name = "TextBoxX7"
        Me.TextBoxX7.Location = New System.Drawing.Point(310, 130)
        Me.TextBoxX7.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.TextBoxX7)
        Me.TextBoxX8.Name = "TextBoxX8"
        Me.TextBoxX8.Location = New System.Drawing.Point(610, 130)
        Me.TextBoxX8.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.TextBoxX8)
        Me.ComboBoxEx4.Name = "ComboBoxEx4"
        Me.ComboBoxEx4.Location = New System.Drawing.Point(460, 10)
        Me.ComboBoxEx4.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ComboBoxEx4)
        Me.ComboItem19.Text = "Eckaufschlag"
        Me.ComboBoxEx4.Items.Add(Me.ComboItem19)
        Me.ComboItem20.Text = "Mittelaufschlag"
        Me.ComboBoxEx4.Items.Add(Me.ComboItem20)
        Me.ComboItem21.Text = "Einschlagend"
        Me.ComboBoxEx4.Items.Add(Me.ComboItem21)
        Me.ComboItem22.Text = "Typ TG"
        Me.ComboBoxEx4.Items.Add(Me.ComboItem22)
        Me.ComboItem23.Text = "Winkelband"
        Me.ComboBoxEx4.Items.Add(Me.ComboItem23)
        Me.ComboItem24.Text = "Stollentopfband"
        Me.ComboBoxEx4.Items.Add(Me.ComboItem24)
        Me.CheckBoxX2.Text = "Innenschubkasten"
        Me.CheckBoxX2.Name = "CheckBoxX2"
        Me.CheckBoxX2.Location = New System.Drawing.Point(10, 130)
        Me.CheckBoxX2.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.CheckBoxX2)
        Me.ButtonItem12.Text = "Bohrbild Topfband"
        Me.ButtonItem12.Name = "ButtonItem12"
        Me.ButtonX2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1, Me.ButtonItem2, Me.ButtonItem3, Me.ButtonItem4, Me.ButtonItem5, Me.ButtonItem6, Me.ButtonItem7, Me.ButtonItem8, Me.ButtonItem9, Me.ButtonItem10, Me.ButtonItem11, Me.ButtonItem12})
        Me.ComboBoxEx5.Name = "ComboBoxEx5"
        Me.ComboBoxEx5.Location = New System.Drawing.Point(310, 10)
        Me.ComboBoxEx5.Size = New System.Drawing.Size(140, 24)
        Me.Controls.Add(Me.ComboBoxEx5)
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Name = "VerticalDetails"
        Me.Text = "Konstruktionsdetails"
        Me.ViewportLayout1.SendToBack()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
