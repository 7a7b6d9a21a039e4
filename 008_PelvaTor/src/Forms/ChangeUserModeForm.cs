/*
 * Lets the user switch the application's user mode by typing a key, which is checked on every text
 * change against three stored SHA-256 hashes. A match writes the new mode straight into the shared
 * AppSettings and enables Activate, so Activate only has to close the form, while Cancel writes
 * back the mode captured at construction. Wrong keys of ten or more characters count against a
 * limit, and once it is used up the Activate button is hidden for the rest of the form's life.
 */
using System;
using System.Windows.Forms;

namespace PelvaTor.Forms
{
    public class ChangeUserModeForm : Form
    {
        // SHA-256 of each key as upper-case hex; the typed text is hashed and compared with these.
        protected const string KeySupport = "35A526115B616BB5C9C97F11031C1A68758B237DE8241905713689530D3E4A33";
        protected const string KeyAdmin = "5627881049AFA9BD954B4A59F72810B23863B2D86D36C2F33F84917E231065F1";
        protected const string KeyNormal = "E63DD1C04A04331681159F012111B3E1E92EBB338E6FEDB4BF24F5D429A5FC24";
        /// <summary>
        /// With the default of 10, invalid entries one to ten show 9 down to 0 remaining attempts;
        /// the next invalid entry, with the counter at 10, shows the limit message and hides
        /// Activate.
        /// </summary>
        protected int FalseEntryMax = 10;

        private int _falseEntryCounter;
        /// <summary>
        /// Mode in effect when the form opened, used to undo any mode written by a matching key.
        /// </summary>
        private string _currentUserMode = "";
        private readonly AppSettings _appSettings;

        private System.ComponentModel.IContainer components;
        private DevComponents.DotNetBar.StyleManager styleManager;
        private DevComponents.DotNetBar.LabelX labelMode;
        private DevComponents.DotNetBar.LabelX labelUserMode;
        private DevComponents.DotNetBar.LabelX labelInfo;
        private DevComponents.DotNetBar.Controls.TextBoxX textBoxKey;
        private DevComponents.DotNetBar.ButtonX buttonActivate;
        private DevComponents.DotNetBar.ButtonX buttonCancel;


        public ChangeUserModeForm(AppSettings appSettings)
        {
            InitializeComponent();
            _appSettings = appSettings;

            labelUserMode.Text = _appSettings.UserMode;
            _currentUserMode = _appSettings.UserMode;
        }


        #region Eventhandler

        /// <summary>
        /// Every keystroke raises this handler, so each change of ten or more characters that
        /// matches no key counts as one failed attempt. The support key is accepted only at exactly
        /// ten characters, the other two at ten or more.
        /// </summary>
        private void textBoxKey_TextChanged(object sender, EventArgs e)
        {
            // BitConverter gives upper-case byte pairs joined by dashes; removing the dashes
            // yields the format of the constants, and Equals compares case-sensitively.
            string keyHash = BitConverter.ToString(System.Security.Cryptography.SHA256.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(textBoxKey.Text))).Replace("-", "");
            if (textBoxKey.Text.Length == 10 && keyHash.Equals(KeySupport))
            {
                labelInfo.Text = MultiLang.ml.ml_string(393, "Valid support mode key found.");
                labelInfo.BackColor = System.Drawing.Color.LightGreen;
                buttonActivate.Enabled = true;
                _appSettings.UserMode = "Support";
            }
            else if (textBoxKey.Text.Length >= 10 && keyHash.Equals(KeyAdmin))
            {
                labelInfo.Text = MultiLang.ml.ml_string(394, "Valid admin mode key found.");
                labelInfo.BackColor = System.Drawing.Color.LightGreen;
                buttonActivate.Enabled = true;
                _appSettings.UserMode = "Admin";
            }
            else if (textBoxKey.Text.Length >= 10 && keyHash.Equals(KeyNormal))
            {
                labelInfo.Text = MultiLang.ml.ml_string(395, "Valid normal mode key found.");
                labelInfo.BackColor = System.Drawing.Color.LightGreen;
                buttonActivate.Enabled = true;
                _appSettings.UserMode = "Normal";
            }
            else if (textBoxKey.Text.Length >= 10)
            {
                buttonActivate.Enabled = false;
                // Reverts any mode set by an earlier matching text, so editing a valid key into an
                // invalid one leaves the original mode in place.
                _appSettings.UserMode = _currentUserMode;
                // Once the counter equals FalseEntryMax, the activate button is also hidden.
                if (_falseEntryCounter < FalseEntryMax)
                {
                    _falseEntryCounter++;
                    labelInfo.Text = MultiLang.ml.ml_string(396, "Key is invalid! | Still ") + (FalseEntryMax - _falseEntryCounter) + MultiLang.ml.ml_string(397, " attempts allowed!");
                }
                else
                {
                    labelInfo.Text = MultiLang.ml.ml_string(398, "Maximum attempts reached!");
                    labelInfo.BackColor = System.Drawing.Color.IndianRed;
                    buttonActivate.Visible = false;
                }
            }
            else
            {
                // Shorter text is never counted, but once the limit is reached it keeps Activate
                // hidden instead of returning to the prompt.
                if (_falseEntryCounter >= FalseEntryMax)
                {
                    labelInfo.Text = MultiLang.ml.ml_string(398, "Maximum attempts reached!");
                    labelInfo.BackColor = System.Drawing.Color.IndianRed;
                    buttonActivate.Visible = false;
                }
                else
                {
                    labelInfo.Text = MultiLang.ml.ml_string(354, "enter valid key");
                    labelInfo.BackColor = System.Drawing.Color.LightGray;
                    buttonActivate.Enabled = false;
                }
            }
        }

        private void buttonActivate_Click(object sender, EventArgs e)
        {
            this.Dispose();
        }

        private void buttonCancel_Click(object sender, EventArgs e)
        {
            // Undoes whatever mode the typed key may already have written into the settings.
            _appSettings.UserMode = _currentUserMode;
            this.Dispose();
        }
        #endregion

        #region Designer

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The form has no control box, so it closes through Activate or Cancel, both of which
        /// dispose it.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ChangeUserModeForm));
            this.styleManager = new DevComponents.DotNetBar.StyleManager(this.components);
            this.labelMode = new DevComponents.DotNetBar.LabelX();
            this.labelUserMode = new DevComponents.DotNetBar.LabelX();
            this.labelInfo = new DevComponents.DotNetBar.LabelX();
            this.textBoxKey = new DevComponents.DotNetBar.Controls.TextBoxX();
            this.buttonActivate = new DevComponents.DotNetBar.ButtonX();
            this.buttonCancel = new DevComponents.DotNetBar.ButtonX();
            this.SuspendLayout();
            // 
            // styleManager
            // 
            this.styleManager.ManagerColorTint = System.Drawing.Color.Black;
            this.styleManager.ManagerStyle = DevComponents.DotNetBar.eStyle.OfficeMobile2014;
            this.styleManager.MetroColorParameters = new DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.FromArgb(255, 255, 255), System.Drawing.Color.FromArgb(1, 115, 199));
            // 
            // labelMode
            // 
            this.labelMode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelMode, "labelMode");
            this.labelMode.Name = "labelMode";
            // 
            // labelUserMode
            // 
            this.labelUserMode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelUserMode, "labelUserMode");
            this.labelUserMode.Name = "labelUserMode";
            // 
            // labelInfo
            // 
            this.labelInfo.BackColor = System.Drawing.SystemColors.ControlLight;
            this.labelInfo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            resources.ApplyResources(this.labelInfo, "labelInfo");
            this.labelInfo.Name = "labelInfo";
            this.labelInfo.SingleLineColor = System.Drawing.Color.LightGray;
            this.labelInfo.TextAlignment = System.Drawing.StringAlignment.Center;
            // 
            // textBoxKey
            // 
            this.textBoxKey.BackColor = System.Drawing.Color.White;
            this.textBoxKey.Border.Class = "TextBoxBorder";
            this.textBoxKey.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square;
            this.textBoxKey.DisabledBackColor = System.Drawing.Color.White;
            this.textBoxKey.ForeColor = System.Drawing.Color.Black;
            resources.ApplyResources(this.textBoxKey, "textBoxKey");
            this.textBoxKey.Name = "textBoxKey";
            this.textBoxKey.PreventEnterBeep = true;
            this.textBoxKey.TextChanged += new System.EventHandler(this.textBoxKey_TextChanged);
            // 
            // buttonActivate
            // 
            this.buttonActivate.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonActivate.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonActivate, "buttonActivate");
            this.buttonActivate.Name = "buttonActivate";
            this.buttonActivate.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonActivate.Click += new System.EventHandler(this.buttonActivate_Click);
            // 
            // buttonCancel
            // 
            this.buttonCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton;
            this.buttonCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground;
            resources.ApplyResources(this.buttonCancel, "buttonCancel");
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled;
            this.buttonCancel.Click += new System.EventHandler(this.buttonCancel_Click);
            // 
            // ChangeUserModeForm
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.ControlBox = false;
            this.Controls.Add(this.buttonCancel);
            this.Controls.Add(this.buttonActivate);
            this.Controls.Add(this.textBoxKey);
            this.Controls.Add(this.labelInfo);
            this.Controls.Add(this.labelUserMode);
            this.Controls.Add(this.labelMode);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.Name = "ChangeUserModeForm";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.TopMost = true;
            this.ResumeLayout(false);
        }
        #endregion
    }
}
