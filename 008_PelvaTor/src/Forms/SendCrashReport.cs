using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Net.Mail;
using System.Text;
using System.Windows.Forms;
using NLog;

namespace PelvaTor.Forms
{
    /// <summary>
    /// Shows an error (or a user report) with its details and lets the user send it by e-mail
    /// together with a comment and the current file.log. An error report ends the application
    /// when it is closed; a user report only closes itself.
    /// </summary>
    public class SendCrashReport : Form
    {
        private readonly Logger _logger = LogManager.GetCurrentClassLogger();
        private readonly bool _isUserReport;
        private IContainer components;
        private Label labelTitle;
        private TextBox textBoxDetails;
        private Label labelComment;
        private TextBox textBoxComment;
        private Button buttonSend;
        private Button buttonClose;

        public SendCrashReport(string title, string details, bool isUserReport)
        {
            _isUserReport = isUserReport;
            InitializeComponent();
            labelTitle.Text = title;
            textBoxDetails.Text = details ?? string.Empty;
            _logger.Info("Report shown: " + title);
        }

        /// <summary>
        /// The report text as it is sent: title, details, the user's comment and file.log.
        /// </summary>
        public string ReportText
        {
            get
            {
                var s = new StringBuilder();
                s.AppendLine(labelTitle.Text);
                s.AppendLine();
                s.AppendLine(textBoxDetails.Text);
                s.AppendLine();
                s.AppendLine(MultiLang.ml.ml_string(700, "Comment:"));
                s.AppendLine(textBoxComment.Text);
                if (File.Exists("file.log"))
                {
                    s.AppendLine();
                    s.AppendLine("file.log:");
                    // file.log is held open by the logger, so it is read with shared access.
                    using (var fs = new FileStream("file.log", FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                    using (var reader = new StreamReader(fs))
                        s.AppendLine(reader.ReadToEnd());
                }
                return s.ToString();
            }
        }

        private void buttonSend_Click(object sender, EventArgs e)
        {
            try
            {
                var mailMessage = new MailMessage();
                mailMessage.To.Add("bugtracking@render-support.example");
                mailMessage.From = new MailAddress("bugtracking@render-support.example");
                mailMessage.Subject = Text + " - " + labelTitle.Text;
                mailMessage.IsBodyHtml = false;
                mailMessage.Body = ReportText;
                // Host, port and credentials come from the mailSettings of the application's .config.
                var smtpClient = new SmtpClient();
                smtpClient.Send(mailMessage);
                MessageBox.Show(MultiLang.ml.ml_string(701, "Report sent"));
                Close();
            }
            catch (Exception ex)
            {
                _logger.Debug(ex, "Report could not be sent");
                MessageBox.Show(MultiLang.ml.ml_string(702, "Report could not be sent") + Environment.NewLine + ex.Message);
            }
        }

        private void buttonClose_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void SendCrashReport_FormClosed(object sender, FormClosedEventArgs e)
        {
            // After an error the application has nothing left to do.
            if (!_isUserReport)
                Application.Exit();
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
            labelTitle = new Label();
            textBoxDetails = new TextBox();
            labelComment = new Label();
            textBoxComment = new TextBox();
            buttonSend = new Button();
            buttonClose = new Button();
            SuspendLayout();
            labelTitle.Location = new Point(12, 9);
            labelTitle.Size = new Size(560, 36);
            labelTitle.Font = new Font(Font, FontStyle.Bold);
            labelTitle.Name = "labelTitle";
            textBoxDetails.Location = new Point(12, 48);
            textBoxDetails.Size = new Size(560, 180);
            textBoxDetails.Multiline = true;
            textBoxDetails.ReadOnly = true;
            textBoxDetails.ScrollBars = ScrollBars.Both;
            textBoxDetails.WordWrap = false;
            textBoxDetails.Name = "textBoxDetails";
            labelComment.Location = new Point(12, 236);
            labelComment.Size = new Size(560, 18);
            labelComment.Text = MultiLang.ml.ml_string(703, "What did you do before this happened?");
            labelComment.Name = "labelComment";
            textBoxComment.Location = new Point(12, 257);
            textBoxComment.Size = new Size(560, 90);
            textBoxComment.Multiline = true;
            textBoxComment.ScrollBars = ScrollBars.Vertical;
            textBoxComment.Name = "textBoxComment";
            buttonSend.Location = new Point(376, 356);
            buttonSend.Size = new Size(95, 26);
            buttonSend.Text = MultiLang.ml.ml_string(704, "Send report");
            buttonSend.Name = "buttonSend";
            buttonSend.Click += buttonSend_Click;
            buttonClose.Location = new Point(477, 356);
            buttonClose.Size = new Size(95, 26);
            buttonClose.Text = MultiLang.ml.ml_string(705, "Close");
            buttonClose.Name = "buttonClose";
            buttonClose.Click += buttonClose_Click;
            ClientSize = new Size(584, 392);
            Controls.Add(labelTitle);
            Controls.Add(textBoxDetails);
            Controls.Add(labelComment);
            Controls.Add(textBoxComment);
            Controls.Add(buttonSend);
            Controls.Add(buttonClose);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            Name = "SendCrashReport";
            StartPosition = FormStartPosition.CenterScreen;
            Text = _isUserReport ? "PelvaTor - " + MultiLang.ml.ml_string(706, "User report") : "PelvaTor - " + MultiLang.ml.ml_string(707, "Crash report");
            FormClosed += SendCrashReport_FormClosed;
            ResumeLayout(false);
        }
    }
}
