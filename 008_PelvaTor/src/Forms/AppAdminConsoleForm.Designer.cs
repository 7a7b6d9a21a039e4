using System;
using System.Windows.Forms;
using DevComponents.DotNetBar.Controls;

namespace PelvaTor.Forms {
    partial class AppAdminConsoleForm {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Designer 產生的程式碼

        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(AppAdminConsoleForm));
            this.panel1 = new System.Windows.Forms.Panel();
            this.buttonClearAllLogs = new System.Windows.Forms.Button();
            this.buttonShowInfoLog = new System.Windows.Forms.Button();
            this.buttonShowDebugLog = new System.Windows.Forms.Button();
            this.buttonUpdateOnOff = new System.Windows.Forms.Button();
            this.buttonShowDatabase = new System.Windows.Forms.Button();
            this.buttonShowFileLog = new System.Windows.Forms.Button();
            this.buttonShowErrorLog = new System.Windows.Forms.Button();
            this.textBoxLogOutput = new System.Windows.Forms.TextBox();
            this.timerTextBoxUpdater = new System.Windows.Forms.Timer(this.components);
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.SystemColors.AppWorkspace;
            this.panel1.Controls.Add(this.buttonClearAllLogs);
            this.panel1.Controls.Add(this.buttonShowInfoLog);
            this.panel1.Controls.Add(this.buttonShowDebugLog);
            this.panel1.Controls.Add(this.buttonUpdateOnOff);
            this.panel1.Controls.Add(this.buttonShowDatabase);
            this.panel1.Controls.Add(this.buttonShowFileLog);
            this.panel1.Controls.Add(this.buttonShowErrorLog);
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Name = "panel1";
            // 
            // buttonClearAllLogs
            // 
            resources.ApplyResources(this.buttonClearAllLogs, "buttonClearAllLogs");
            this.buttonClearAllLogs.Name = "buttonClearAllLogs";
            this.buttonClearAllLogs.UseVisualStyleBackColor = true;
            this.buttonClearAllLogs.Click += new System.EventHandler(this.buttonClearAllLogs_Click);
            // 
            // buttonShowInfoLog
            // 
            this.buttonShowInfoLog.BackColor = System.Drawing.Color.LightGray;
            resources.ApplyResources(this.buttonShowInfoLog, "buttonShowInfoLog");
            this.buttonShowInfoLog.Name = "buttonShowInfoLog";
            this.buttonShowInfoLog.UseVisualStyleBackColor = false;
            this.buttonShowInfoLog.Click += new System.EventHandler(this.buttonShowInfoLog_Click);
            // 
            // buttonShowDebugLog
            // 
            this.buttonShowDebugLog.BackColor = System.Drawing.Color.LightGray;
            resources.ApplyResources(this.buttonShowDebugLog, "buttonShowDebugLog");
            this.buttonShowDebugLog.Name = "buttonShowDebugLog";
            this.buttonShowDebugLog.UseVisualStyleBackColor = false;
            this.buttonShowDebugLog.Click += new System.EventHandler(this.buttonShowDebugLog_Click);
            // 
            // buttonUpdateOnOff
            // 
            resources.ApplyResources(this.buttonUpdateOnOff, "buttonUpdateOnOff");
            this.buttonUpdateOnOff.Name = "buttonUpdateOnOff";
            this.buttonUpdateOnOff.UseVisualStyleBackColor = true;
            this.buttonUpdateOnOff.Click += new System.EventHandler(this.buttonUpdateOnOff_Click);
            // 
            // buttonShowDatabase
            // 
            this.buttonShowDatabase.BackColor = System.Drawing.Color.LightGray;
            resources.ApplyResources(this.buttonShowDatabase, "buttonShowDatabase");
            this.buttonShowDatabase.Name = "buttonShowDatabase";
            this.buttonShowDatabase.UseVisualStyleBackColor = false;
            this.buttonShowDatabase.Click += new System.EventHandler(this.buttonShowDatabase_Click);
            // 
            // buttonShowFileLog
            // 
            this.buttonShowFileLog.BackColor = System.Drawing.Color.LightGray;
            resources.ApplyResources(this.buttonShowFileLog, "buttonShowFileLog");
            this.buttonShowFileLog.Name = "buttonShowFileLog";
            this.buttonShowFileLog.UseVisualStyleBackColor = false;
            this.buttonShowFileLog.Click += new System.EventHandler(this.buttonShowFileLog_Click);
            // 
            // buttonShowErrorLog
            // 
            this.buttonShowErrorLog.BackColor = System.Drawing.Color.LightGray;
            resources.ApplyResources(this.buttonShowErrorLog, "buttonShowErrorLog");
            this.buttonShowErrorLog.Name = "buttonShowErrorLog";
            this.buttonShowErrorLog.UseVisualStyleBackColor = false;
            this.buttonShowErrorLog.Click += new System.EventHandler(this.buttonShowErrorLog_Click);
            // 
            // textBoxLogOutput
            // 
            resources.ApplyResources(this.textBoxLogOutput, "textBoxLogOutput");
            this.textBoxLogOutput.Name = "textBoxLogOutput";
            // 
            // timerTextBoxUpdater
            // 
            this.timerTextBoxUpdater.Enabled = true;
            this.timerTextBoxUpdater.Interval = 250;
            this.timerTextBoxUpdater.Tick += new System.EventHandler(this.timerTextBoxUpdater_Tick);
            // 
            // AppAdminConsoleForm
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.Controls.Add(this.textBoxLogOutput);
            this.Controls.Add(this.panel1);
            this.Name = "AppAdminConsoleForm";
            this.panel1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Button buttonShowDatabase;
        private System.Windows.Forms.Button buttonShowFileLog;
        private System.Windows.Forms.Button buttonShowErrorLog;
        private System.Windows.Forms.TextBox textBoxLogOutput;
        private System.Windows.Forms.Timer timerTextBoxUpdater;
        private System.Windows.Forms.Button buttonUpdateOnOff;
        private System.Windows.Forms.Button buttonShowDebugLog;
        private System.Windows.Forms.Button buttonShowInfoLog;
        private System.Windows.Forms.Button buttonClearAllLogs;
    }
}
