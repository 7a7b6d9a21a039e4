using System.IO;
using System.Linq;
using System.Windows.Forms;
using CoreExtension.PrimitivesExtension;
using SharpGL.SceneGraph.Cameras;
using Xunit;

namespace PelvaTor.Tests
{
    /// <summary>Observer mode (-o): the window 3DGENERATOR opens on its exported OGL.xml.</summary>
    [Collection("PelvaTor")]
    public class ObserverModeTests
    {
        private static string[] PartNames(global::PelvaTor.PelvaTor form) =>
            form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>().Select(c => c.Name).OrderBy(n => n).ToArray();

        [Fact]
        public void LoadsTheExportAndReloadsItWhenTheFileChanges()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            var file = Path.Combine(folder, "OGL.xml");

            var form = PelvaTorRun.OpenObserver(file);
            try
            {
                Assert.Equal(new[] { "Boden3", "Deckel4", "Seite links1", "Seite rechts2" }, PartNames(form));
                // ".\holz.png" is completed with the texture folder from the registry.
                var texture = form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>()
                    .First().Polygons.First().MaterialExt.TexturePath;
                Assert.Equal(folder + "\\holz.png", texture);
                Assert.Equal("2", PelvaTorRun.GetRegistry("PelvaTorStatus"));

                // The user moves the camera; 3DGENERATOR then writes the scene anew with one more shelf.
                var camera = (LookAtCamera)form.SceneControlExtension.SceneControl.Scene.CurrentCamera;
                var movedX = camera.Position.X + 1;
                camera.Position = new SharpGL.SceneGraph.Vertex(movedX, camera.Position.Y, camera.Position.Z);
                var xml = File.ReadAllText(file);
                var shelf = xml.Substring(xml.IndexOf("<Element Name=\"Boden3\""));
                shelf = shelf.Substring(0, shelf.IndexOf("</Element>") + "</Element>".Length).Replace("Boden3", "Fachboden5");
                File.WriteAllText(file, xml.Replace("</Session>", shelf + "\n</Session>"));

                Assert.True(PelvaTorRun.WaitFor(() => PartNames(form).Contains("Fachboden5"), 60, PelvaTorRun.Pump), "no reload");
                PelvaTorRun.WaitFor(() => !PelvaTorRun.Get<bool>(form, "_sceneIsLoading"), 30, PelvaTorRun.Pump);
                // On a reload the user's cameras replace the exported ones.
                var kept = form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<LookAtCamera>().First();
                Assert.Equal(movedX, kept.Position.X, 3);
            }
            finally
            {
                form.Dispose();
            }
        }

        [Fact]
        public void WithoutATextureFolderInTheRegistryTheExportAndALaterLoadAreShownWhole()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            // A first start: nothing has written the texture folder; PelvaTor's start makes the key.
            var folder = PelvaTorRun.NewSceneFolder();
            var file = Path.Combine(folder, "OGL.xml");
            var other = Path.Combine(folder, "wieder.xml");
            var xml = File.ReadAllText(file);
            var shelf = xml.Substring(xml.IndexOf("<Element Name=\"Boden3\""));
            shelf = shelf.Substring(0, shelf.IndexOf("</Element>") + "</Element>".Length).Replace("Boden3", "Fachboden5");
            File.WriteAllText(other, xml.Replace("</Session>", shelf + "\n</Session>"));

            var form = PelvaTorRun.OpenObserver(file);
            try
            {
                Assert.Null(PelvaTorRun.GetRegistry("TexturPfad"));
                Assert.Empty(Application.OpenForms.OfType<Forms.SendCrashReport>());
                Assert.Equal("PelvaTor - " + file, form.Text);
                // A relative texture path stays as the export wrote it.
                var texture = form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>()
                    .First().Polygons.First().MaterialExt.TexturePath;
                Assert.Equal(".\\holz.png", texture);

                // The user loads another scene through the Load button.
                System.Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", folder);
                PelvaTorRun.AnswerFileDialogs(other);
                PelvaTorRun.AnswerMessageBoxes(DialogResult.No);
                PelvaTorRun.Call(form, "buttonItemLoad_Click", null, System.EventArgs.Empty);

                Assert.Empty(Application.OpenForms.OfType<Forms.SendCrashReport>());
                Assert.Equal("PelvaTor - " + other, form.Text);
                Assert.Equal(new[] { "Boden3", "Deckel4", "Fachboden5", "Seite links1", "Seite rechts2" }, PartNames(form));
                Assert.Contains("Fachboden5", PelvaTorRun.Get<DevComponents.DotNetBar.ComboBoxItem>(form, "comboBoxSceneElements").Items.Cast<object>().Select(i => i.ToString()));
            }
            finally
            {
                foreach (var report in Application.OpenForms.OfType<Forms.SendCrashReport>().ToList())
                    report.Dispose();
                form.Dispose();
            }
        }

        [Fact]
        public void ABrokenExportShowsTheCrashReportOnceAndOffersTheFileLog()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            var file = Path.Combine(folder, "OGL.xml");

            var form = PelvaTorRun.OpenObserver(file);
            try
            {
                // After a load whose reader logged problems to file.log, PelvaTor asks whether to
                // show the log; the user answers No.
                var questions = PelvaTorRun.AnswerMessageBoxes(DialogResult.No);

                // 3DGENERATOR leaves a half-written export behind.
                File.WriteAllText(file, "<Session><Kamera X=\"2000\"");
                Assert.True(PelvaTorRun.WaitFor(() => Application.OpenForms.OfType<Forms.SendCrashReport>().Any(), 60, PelvaTorRun.Pump), "no crash report");
                PelvaTorRun.WaitFor(() => false, 2, PelvaTorRun.Pump);

                Assert.Equal(new[] { "File reading error" }, questions);
                Assert.NotEqual(string.Empty, PelvaTorRun.ReadShared("file.log"));

                // No second report: the broken file is not loaded again and again.
                Assert.Single(Application.OpenForms.OfType<Forms.SendCrashReport>());
                Assert.False(PelvaTorRun.Get<bool>(form, "_fileHasChanged"));
                Assert.Equal("2", PelvaTorRun.GetRegistry("PelvaTorStatus"));
            }
            finally
            {
                foreach (var report in Application.OpenForms.OfType<Forms.SendCrashReport>().ToList())
                    report.Dispose();
                form.Dispose();
            }
        }
    }
}
