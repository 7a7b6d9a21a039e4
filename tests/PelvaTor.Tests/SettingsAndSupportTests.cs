using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using DevComponents.DotNetBar.Controls;
using Newtonsoft.Json.Linq;
using Xunit;

namespace PelvaTor.Tests
{
    /// <summary>Settings, user mode, help, logs and benchmarks, opened from PelvaTor's ribbon.</summary>
    [Collection("PelvaTor")]
    public class SettingsAndSupportTests
    {
        private static T Field<T>(object o, string name) => PelvaTorRun.Get<T>(o, name);

        private static global::PelvaTor.PelvaTor Open(out string folder)
        {
            folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            return PelvaTorRun.OpenObserver(Path.Combine(folder, "OGL.xml"));
        }

        [Fact]
        public void SettingsSavedInTheSettingsFormGoToTheSettingsFile()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out _);
            try
            {
                PelvaTorRun.Call(form, "buttonSettings_Click", null, EventArgs.Empty);
                var settings = Application.OpenForms.OfType<Forms.AppSettingsForm>().Single();
                Field<Slider>(settings, "sliderMouseWheel").Value = 1500;
                Field<TextBoxX>(settings, "textBoxVRCameraDistance").Text = "250";

                // Closing may ask whether to switch the language now: no.
                PelvaTorRun.AnswerMessageBoxes(DialogResult.No);
                PelvaTorRun.Call(settings, "ButtonSaveClick", null, EventArgs.Empty);
                PelvaTorRun.WaitFor(() => false, 1, PelvaTorRun.Pump);

                var saved = JObject.Parse(File.ReadAllText(Path.Combine(Application.StartupPath, "config.json")));
                Assert.Equal("1500", (string)saved["MouseCameraWheelExponent"]);
                Assert.Equal(1500, form.AppSettings.MouseCameraWheelExponent);
                // The viewer takes the new camera distance into its cardboard settings.
                Assert.Equal("250", Field<TextBoxItem>(form, "textBoxOutputStereoscopicCameraGap").Text);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void AUserModeKeySwitchesTheModeCancelPutsItBackAndWrongKeysBlock()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var settings = new AppSettings();
            var before = settings.UserMode;

            var dialog = new Forms.ChangeUserModeForm(settings);
            dialog.Show();
            var key = Field<TextBoxX>(dialog, "textBoxKey");
            var activate = Field<ButtonX>(dialog, "buttonActivate");
            Assert.False(activate.Enabled);
            key.Text = "SUPPORTKEY";
            Assert.Equal("Support", settings.UserMode);
            Assert.True(activate.Enabled);
            PelvaTorRun.Call(dialog, "buttonCancel_Click", null, EventArgs.Empty);
            Assert.Equal(before, settings.UserMode);

            dialog = new Forms.ChangeUserModeForm(settings);
            dialog.Show();
            key = Field<TextBoxX>(dialog, "textBoxKey");
            activate = Field<ButtonX>(dialog, "buttonActivate");
            // Every keystroke at ten characters or more is one attempt.
            for (var i = 0; i < 11; i++)
                key.Text = "WRONGKEY" + i.ToString("00");
            Assert.False(activate.Visible);
            // Even the right key does not bring the button back once blocked.
            key.Text = "short";
            Assert.False(activate.Visible);
            dialog.Dispose();
            Assert.Equal(before, settings.UserMode);
        }

        [Fact]
        public void AKeyMadeWrongAfterAValidOneTakesTheModeBack()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var settings = new AppSettings();
            var before = settings.UserMode;

            var dialog = new Forms.ChangeUserModeForm(settings);
            dialog.Show();
            var key = Field<TextBoxX>(dialog, "textBoxKey");
            var activate = Field<ButtonX>(dialog, "buttonActivate");
            key.Text = "ADMIN_KEY_";
            Assert.Equal("Admin", settings.UserMode);
            key.Text = "ADMIN_KEY_1";
            Assert.False(activate.Enabled);
            Assert.Equal(before, settings.UserMode);
            dialog.Dispose();
        }

        /// <summary>config.json beside PelvaTor; RunInOwnProcess puts the shipped one back afterwards.</summary>
        private static string ConfigFile => Path.Combine(Application.StartupPath, "config.json");

        [Fact]
        public void AnEmptySettingsFileStartsOnTheDefaults()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            File.WriteAllText(ConfigFile, "");
            var settings = new AppSettings();
            Assert.True(settings.UsingDefaultValues);
            Assert.Equal("Viewer", settings.UserMode);
            Assert.Equal("de-DE", settings.CurrentCulture.Name);
            Assert.Equal(AppDomain.CurrentDomain.BaseDirectory + "MeinBild.Png", settings.RayTracingImage);
        }

        [Fact]
        public void DecimalSettingsReadBackUnderAGermanCulture()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("de-DE");
            // Saving writes decimals with a point, as here.
            File.WriteAllText(ConfigFile, File.ReadAllText(ConfigFile)
                .Replace("\"MouseCameraWheelExponent\": \"1000\"", "\"MouseCameraWheelExponent\": \"1000.5\"")
                .Replace("\"CardboardLenseCurvature\": \"3\"", "\"CardboardLenseCurvature\": \"2.5\""));
            var settings = new AppSettings();
            Assert.False(settings.UsingDefaultValues);
            Assert.Equal(0.55f, settings.GlobalAmbientLight);
            Assert.Equal(2.5f, settings.CardboardLenseCurvature);
            Assert.Equal(1000.5f, settings.MouseCameraWheelExponent);
        }

        [Fact]
        public void InViewerModeNoSettingsFileIsWritten()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            File.Delete(ConfigFile);
            var settings = new AppSettings(new SceneControlExtension.SceneSettings(), true);
            Assert.False(File.Exists(ConfigFile));
            Assert.True(settings.UsingDefaultValues);
            Assert.Equal("Viewer", settings.UserMode);
        }

        [Fact]
        public void AnOutputFolderWithoutTrailingSeparatorHoldsTheImage()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var folder = Path.Combine(Path.GetTempPath(), "renders");
            File.WriteAllText(ConfigFile, File.ReadAllText(ConfigFile).Replace("\"BaseDirectory\"", "\"" + folder + "\""));
            var settings = new AppSettings();
            Assert.Equal(Path.Combine(folder, "MeinBild.Png"), settings.RayTracingImage);
            Assert.Equal(folder + Path.DirectorySeparatorChar, settings.RayTracingImageFolder);
        }

        [Fact]
        public void SavingTheSettingsFormKeepsTheLanguageTheResolutionAndATypedFolder()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out var folder);
            try
            {
                form.AppSettings.CurrentCulture = CultureInfo.CreateSpecificCulture("es-ES");
                form.AppSettings.RayTracingImageWidth = 800;
                form.AppSettings.RayTracingImageHeight = 450;
                // Opened without the viewer's closing handler, which would ask about a new language.
                var settings = new Forms.AppSettingsForm(form);
                settings.Show();
                Field<TextBoxX>(settings, "textBoxSettingsDefaultApplicationPath").Text = folder;
                PelvaTorRun.Call(settings, "ButtonSaveClick", null, EventArgs.Empty);

                Assert.Equal("es-ES", form.AppSettings.CurrentCulture.Name);
                Assert.Equal(450, form.AppSettings.RayTracingImageHeight);
                Assert.Equal(folder + Path.DirectorySeparatorChar, form.AppSettings.RayTracingImageFolder);
                var saved = JObject.Parse(File.ReadAllText(ConfigFile));
                Assert.Equal("es-ES", (string)saved["Language"]);
                Assert.Equal("450", (string)saved["RayTracingImageHeight"]);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void AnInvalidNumberInTheSettingsFormIsRefusedAndNothingIsChanged()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out _);
            try
            {
                var kept = File.ReadAllText(ConfigFile);
                var wheel = form.AppSettings.MouseCameraWheelExponent;
                var settings = new Forms.AppSettingsForm(form);
                settings.Show();
                Field<Slider>(settings, "sliderMouseWheel").Value = 1500;
                Field<TextBoxX>(settings, "textBoxVRCameraDistance").Text = "250 mm";

                var boxes = PelvaTorRun.AnswerMessageBoxes(DialogResult.OK);
                PelvaTorRun.Call(settings, "ButtonSaveClick", null, EventArgs.Empty);
                Assert.Single(boxes);
                Assert.Equal(wheel, form.AppSettings.MouseCameraWheelExponent);
                Assert.Equal(kept, File.ReadAllText(ConfigFile));
                Assert.False(settings.IsDisposed);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void HelpShowsTheHelpTextAndTheVersion()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out _);
            try
            {
                PelvaTorRun.Call(form, "buttonShowHelpAndInfo_Click", null, EventArgs.Empty);
                var help = Application.OpenForms.OfType<Forms.ViewerHelp>().Single();
                Assert.Equal(Application.ProductVersion, Field<LabelX>(help, "labelVersion").Text);
                Assert.Contains("PelvaTor Viewer", Field<RichTextBoxEx>(help, "richTextBoxHelpText").Text);
                help.Dispose();
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void TheFileLogFormShowsFileLogOrSaysItCannotBeRead()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            // file.log lies in the working folder.
            File.Delete("file.log");
            using (var missing = new Forms.ShowFileLogForm())
                Assert.Equal("file.log cannot be read - maybe file does not exist", Field<TextBox>(missing, "textBox").Text);

            File.WriteAllLines("file.log", new[] { "first problem", "second problem" });
            using (var shown = new Forms.ShowFileLogForm())
                Assert.Equal(new[] { "first problem", "second problem" }, Field<TextBox>(shown, "textBox").Lines);
        }

        [Fact]
        public void ABenchmarkRunsOnlyOnAPreparedSceneAndRecordsItsDuration()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out _);
            try
            {
                var results = Field<System.Collections.Generic.List<string>>(form, "_benchmarkResults");

                // Without scenario and preset nothing runs.
                PelvaTorRun.Call(form, "buttonRunPreviewBenchmark_Click", null, EventArgs.Empty);
                Assert.False(Field<bool>(form, "_benchmarkIsRunning"));

                var scenarios = Field<ComboBoxItem>(form, "comboBoxSceneForPresets");
                scenarios.SelectedItem = Field<DevComponents.Editors.ComboItem>(form, "comboItemScenario1a");
                PelvaTorRun.Call(form, "buttonBenchmarkPreset1_Click", null, EventArgs.Empty);
                PelvaTorRun.Call(form, "buttonRunPreviewBenchmark_Click", null, EventArgs.Empty);
                Assert.True(Field<bool>(form, "_benchmarkIsRunning"));
                Assert.True(PelvaTorRun.WaitFor(() => !Field<bool>(form, "_benchmarkIsRunning"), 120, PelvaTorRun.Pump), "benchmark did not end");

                Assert.StartsWith("Scenario 1a (preset 1) OverallDuration: ", results[11]);

                PelvaTorRun.Call(form, "buttonShowCurrentResults_Click", null, EventArgs.Empty);
                var shown = Application.OpenForms.OfType<Forms.ShowBenchmarkResultsForm>().Single();
                Assert.Contains(results[11], Field<TextBox>(shown, "textBox").Lines);
                shown.Dispose();
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void AUserReportCarriesTheCommentAndClosingItLeavesPelvaTorOpen()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out _);
            try
            {
                PelvaTorRun.Call(form, "buttonItemHelp_Click", null, EventArgs.Empty);
                var report = Application.OpenForms.OfType<Forms.SendCrashReport>().Single();
                Field<TextBox>(report, "textBoxComment").Text = "The shelf is missing";

                Assert.Contains("User report (no error occured)", report.ReportText);
                Assert.Contains("No error occured", report.ReportText);
                Assert.Contains("The shelf is missing", report.ReportText);

                report.Close();
                PelvaTorRun.WaitFor(() => false, 1, PelvaTorRun.Pump);
                Assert.True(form.Visible);
                Assert.Contains(form, Application.OpenForms.Cast<Form>());
            }
            finally { form.Dispose(); }
        }
    }
}
