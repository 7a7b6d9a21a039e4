using System;
using System.ComponentModel;
using System.Drawing;
using System.Resources;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using DevComponents.DotNetBar.Controls;
using DevComponents.DotNetBar.Metro.ColorTables;

namespace PelvaTor {
    partial class SilentUI {
        private IContainer components;
        private ButtonX buttonAbortSilentUIRendering;
        private StyleManager styleManager;
        public LabelX labelMessage;
        public CircularProgress circularProgressRendering;

        protected override void Dispose(Boolean disposing) {
            if (disposing && (this.components != null)) {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SilentUI));
            this.labelMessage = new LabelX();
            this.circularProgressRendering = new CircularProgress();
            this.buttonAbortSilentUIRendering = new ButtonX();
            this.styleManager = new StyleManager(this.components);
            this.SuspendLayout();
            // 
            // labelMessage
            // 
            resources.ApplyResources(this.labelMessage, "labelMessage");
            this.labelMessage.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.labelMessage.Name = "labelMessage";
            this.labelMessage.TextAlignment = StringAlignment.Center;
            // 
            // circularProgressRendering
            // 
            resources.ApplyResources(this.circularProgressRendering, "circularProgressRendering");
            this.circularProgressRendering.BackColor = SystemColors.Control;
            this.circularProgressRendering.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.circularProgressRendering.Name = "circularProgressRendering";
            this.circularProgressRendering.PieBorderDark = SystemColors.Control;
            this.circularProgressRendering.ProgressBarType = eCircularProgressType.Donut;
            this.circularProgressRendering.ProgressColor = Color.DodgerBlue;
            this.circularProgressRendering.ProgressTextVisible = true;
            this.circularProgressRendering.Style = eDotNetBarStyle.OfficeXP;
            this.circularProgressRendering.TabStop = false;
            // 
            // buttonAbortSilentUIRendering
            // 
            resources.ApplyResources(this.buttonAbortSilentUIRendering, "buttonAbortSilentUIRendering");
            this.buttonAbortSilentUIRendering.AccessibleRole = AccessibleRole.PushButton;
            this.buttonAbortSilentUIRendering.ColorTable = eButtonColor.BlueWithBackground;
            this.buttonAbortSilentUIRendering.DialogResult = DialogResult.Cancel;
            this.buttonAbortSilentUIRendering.Name = "buttonAbortSilentUIRendering";
            this.buttonAbortSilentUIRendering.Style = eDotNetBarStyle.StyleManagerControlled;
            this.buttonAbortSilentUIRendering.Click += new EventHandler(this.buttonAbort_Click);
            // 
            // styleManager
            // 
            this.styleManager.ManagerStyle = eStyle.Metro;
            this.styleManager.MetroColorParameters = new MetroColorGeneratorParameters(Color.DarkGray, Color.FromArgb(24, 87, 182));
            // 
            // SilentUI
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ControlBox = false;
            this.Controls.Add(this.buttonAbortSilentUIRendering);
            this.Controls.Add(this.circularProgressRendering);
            this.Controls.Add(this.labelMessage);
            this.Name = "SilentUI";
            this.ResumeLayout(false);
        }
    }
}
