using System;
using System.Windows.Forms;

namespace PelvaTor {
    public partial class SilentUI : Form {
        public SilentUI() {
            InitializeComponent();
        }

        private void buttonAbort_Click(object sender, EventArgs e) {
            // Ends the whole application, not just this window.
            Application.Exit();
        }
    }
}
