/*
 * Help window showing a logo, an RTF help text loaded from resources, a title and the running
 * product version, without a taskbar entry or icon.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using DevComponents.DotNetBar.Controls;

namespace PelvaTor.Forms
{
    public class ViewerHelp : Form
    {
        private IContainer components;
        private LabelX labelLogo;
        private RichTextBoxEx richTextBoxHelpText;
        private LabelX labelPelvaTor;
        private LabelX labelVersion;

        public ViewerHelp()
        {
            InitializeComponent();
            // Set after InitializeComponent, so it replaces any version text applied from
            // resources.
            labelVersion.Text = Application.ProductVersion;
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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ViewerHelp));
            labelLogo = new LabelX();
            richTextBoxHelpText = new RichTextBoxEx();
            labelPelvaTor = new LabelX();
            labelVersion = new LabelX();
            SuspendLayout();
            resources.ApplyResources(labelLogo, "labelLogo");
            labelLogo.BackgroundStyle.CornerType = eCornerType.Square;
            labelLogo.ForeColor = Color.White;
            labelLogo.Image = global::PelvaTor.Properties.Resources.company_logo1;
            labelLogo.Name = "labelLogo";
            resources.ApplyResources(richTextBoxHelpText, "richTextBoxHelpText");
            richTextBoxHelpText.BackColorRichTextBox = SystemColors.Control;
            richTextBoxHelpText.BackgroundStyle.BorderColor = SystemColors.Control;
            richTextBoxHelpText.BackgroundStyle.Class = "RichTextBoxBorder";
            richTextBoxHelpText.BackgroundStyle.CornerType = eCornerType.Square;
            richTextBoxHelpText.Name = "richTextBoxHelpText";
            richTextBoxHelpText.Rtf = resources.GetString("richTextBoxHelpText.Rtf");
            resources.ApplyResources(labelPelvaTor, "labelPelvaTor");
            labelPelvaTor.BackgroundStyle.CornerType = eCornerType.Square;
            labelPelvaTor.ForeColor = Color.Black;
            labelPelvaTor.Name = "labelPelvaTor";
            resources.ApplyResources(labelVersion, "labelVersion");
            labelVersion.BackgroundStyle.CornerType = eCornerType.Square;
            labelVersion.ForeColor = Color.Black;
            labelVersion.Name = "labelVersion";
            resources.ApplyResources(this, "$this");
            AutoScaleMode = AutoScaleMode.Dpi;
            Controls.Add(labelVersion);
            Controls.Add(labelPelvaTor);
            Controls.Add(richTextBoxHelpText);
            Controls.Add(labelLogo);
            FormBorderStyle = FormBorderStyle.FixedToolWindow;
            Name = "ViewerHelp";
            ShowIcon = false;
            ShowInTaskbar = false;
            ResumeLayout(false);
        }
    }
}
