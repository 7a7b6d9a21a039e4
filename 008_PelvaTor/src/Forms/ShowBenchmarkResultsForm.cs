/*
 * Shows a list of result strings, one per line, in a borderless white text box on a fixed
 * tool-window form. The constructor builds the controls first and then fills the box; size,
 * position and text come from the form's resources.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using DevComponents.DotNetBar.Metro.ColorTables;

namespace PelvaTor.Forms
{
    public class ShowBenchmarkResultsForm : Form
    {
        private IContainer components;
        private StyleManager styleManager;
        private TextBox textBox;

        public ShowBenchmarkResultsForm(IEnumerable<string> results)
        {
            InitializeComponent();
            foreach (var f in results)
            {
                // Each entry gets a trailing newline, so the text ends with an empty line; an
                // empty sequence leaves the box blank.
                textBox.AppendText(f + Environment.NewLine);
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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ShowBenchmarkResultsForm));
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
            Name = "ShowBenchmarkResultsForm";
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
