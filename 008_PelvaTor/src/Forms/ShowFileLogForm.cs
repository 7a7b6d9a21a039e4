/*
 * Shows the lines of "file.log" in a borderless white text box on a fixed tool-window form. The
 * text is read once, in the constructor, so later writes to the file do not appear until a new
 * form is opened.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using DevComponents.DotNetBar.Metro.ColorTables;

namespace PelvaTor.Forms
{
    public class ShowFileLogForm : Form
    {
        private IContainer components;
        private StyleManager styleManager;
        private TextBox textBox;

        public ShowFileLogForm()
        {
            InitializeComponent();
            try
            {
                // The path is relative, so the file is looked up in the process's current working
                // directory.
                textBox.Lines = File.ReadAllLines("file.log");
            }
            catch (Exception)
            {
                // Any exception from the read is replaced by a localized message, so the form
                // still opens.
                textBox.Text = MultiLang.ml.ml_string(236, "file.log cannot be read - maybe file does not exist");
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            components = new Container();
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ShowFileLogForm));
            styleManager = new StyleManager(components);
            textBox = new TextBox();
            SuspendLayout();
            styleManager.ManagerStyle = eStyle.Office2007Blue;
            styleManager.MetroColorParameters = new MetroColorGeneratorParameters(Color.White, Color.FromArgb(255, 163, 26));
            textBox.BackColor = Color.White;
            textBox.BorderStyle = BorderStyle.None;
            resources.ApplyResources(textBox, "textBox");
            textBox.Name = "textBox";
            resources.ApplyResources(this, "$this");
            AutoScaleMode = AutoScaleMode.Dpi;
            Controls.Add(textBox);
            FormBorderStyle = FormBorderStyle.FixedToolWindow;
            Name = "ShowFileLogForm";
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
