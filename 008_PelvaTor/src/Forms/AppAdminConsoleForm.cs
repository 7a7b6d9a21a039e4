/*
 * Shows one of several relative-path log files in a text box, refreshed every 250 ms by a timer
 * enabled in the designer. Each view button sets its own flag and clears the others, and each
 * timer tick reads whichever file that flag names into the box. The on/off button pauses or
 * resumes the timer, and the clear button truncates the log files in place.
 */
using DevComponents.DotNetBar.Controls;
using System;
using System.IO;
using System.Windows.Forms;

namespace PelvaTor.Forms {
    public partial class AppAdminConsoleForm : System.Windows.Forms.Form {
        /// <summary>
        /// Only one show flag is true at a time, since each click handler sets its own and clears
        /// the rest; the info log is selected on open.
        /// </summary>
        private bool _showErrorLog = false;
        private bool _showDebugLog = false;
        private bool _showInfoLog = true;
        private bool _showFileLog = false;
        private bool _showDatabaseLog = false;
        /// <summary>
        /// Kept in step with timerTextBoxUpdater.Enabled by buttonUpdateOnOff_Click, which changes
        /// both together.
        /// </summary>
        private bool _doUpdate = true;
        public AppAdminConsoleForm() {
            InitializeComponent();
        }
        private void timerTextBoxUpdater_Tick(object sender, EventArgs e) {
            try {
                if (_doUpdate == true) {
                    // Flags are checked in the order error, file, debug, info, database. A missing
                    // file returns before the Update call below, so the box keeps whatever it last
                    // showed.
                    if (_showErrorLog == true) {
                        if (!File.Exists("error.log"))
                            return;
                        textBoxLogOutput.Lines = File.ReadAllLines("error.log");
                    } else if (_showFileLog == true) {
                        if (!File.Exists("file.log"))
                            return;
                        textBoxLogOutput.Lines = File.ReadAllLines("file.log");
                    } else if (_showDebugLog == true) {
                        if (!File.Exists("debug.log"))
                            return;
                        textBoxLogOutput.Lines = File.ReadAllLines("debug.log");
                    } else if (_showInfoLog == true) {
                        if (!File.Exists("info.log"))
                            return;
                        textBoxLogOutput.Lines = File.ReadAllLines("info.log");
                    } else if (_showDatabaseLog == true) {
                        // The database view has no file behind it, so each tick just empties the
                        // box.
                        textBoxLogOutput.Text = string.Empty;
                    }
                }
            } catch (Exception) {
                // Any exception from reading or assigning is written to the console and swallowed,
                // so the timer keeps ticking and the refresh below still runs.
                Console.WriteLine(MultiLang.ml.ml_string(321, "Logger Timer cannot update"));
            }
            textBoxLogOutput.Update();
        }

        private void buttonShowErrorLog_Click(object sender, EventArgs e) {
            _showErrorLog = true;
            _showDebugLog = false;
            _showFileLog = false;
            _showDatabaseLog = false;
            _showInfoLog = false;
        }

        private void buttonShowFileLog_Click(object sender, EventArgs e) {
            _showErrorLog = false;
            _showDebugLog = false;
            _showFileLog = true;
            _showDatabaseLog = false;
            _showInfoLog = false;
        }
        private void buttonShowDatabase_Click(object sender, EventArgs e) {
            _showErrorLog = false;
            _showDebugLog = false;
            _showFileLog = false;
            _showDatabaseLog = true;
            _showInfoLog = false;
        }

        private void buttonShowInfoLog_Click(object sender, EventArgs e) {
            _showErrorLog = false;
            _showDebugLog = false;
            _showFileLog = false;
            _showDatabaseLog = false;
            _showInfoLog = true;
        }

        private void buttonShowDebugLog_Click(object sender, EventArgs e) {
            _showErrorLog = false;
            _showDebugLog = true;
            _showFileLog = false;
            _showDatabaseLog = false;
            _showInfoLog = false;
        }

        /// <summary>
        /// Turning updates off stops the timer, so no ticks arrive until it is switched back on;
        /// the button caption shows the new state.
        /// </summary>
        private void buttonUpdateOnOff_Click(object sender, EventArgs e) {
            if (_doUpdate == true) {
                _doUpdate = false;
                buttonUpdateOnOff.Text = MultiLang.ml.ml_string(322, "Update OFF");
                timerTextBoxUpdater.Enabled = false;
            } else {
                _doUpdate = true;
                buttonUpdateOnOff.Text = MultiLang.ml.ml_string(323, "Update ON");
                timerTextBoxUpdater.Enabled = true;
            }
        }

        /// <summary>
        /// Each existing log is emptied to zero length, not deleted; a missing file is skipped
        /// rather than created.
        /// </summary>
        private void buttonClearAllLogs_Click(object sender, EventArgs e) {

            if (File.Exists("file.log"))
                File.WriteAllText("file.log", string.Empty);

            if (File.Exists("debug.log"))
                File.WriteAllText("debug.log", string.Empty);

            if (File.Exists("error.log"))
                File.WriteAllText("error.log", string.Empty);

            if (File.Exists("info.log"))
                File.WriteAllText("info.log", string.Empty);
        }

        /// <summary>
        /// Has the FormClosed handler signature; when attached, closing this form exits the whole
        /// application, not just this window.
        /// </summary>
        public void CloseConsoleForm(object sender, System.Windows.Forms.FormClosedEventArgs e) {
            System.Windows.Forms.Application.Exit();
        }
    }
}
