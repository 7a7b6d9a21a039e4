using System;
using System.IO;
using System.Runtime.Serialization;
using CoreExtension.PrimitivesExtension;
using Xunit;

namespace PelvaTor.Tests
{
    /// <summary>Rules the jobs rest on: the settings file and the wait for a locked export.</summary>
    [Collection("PelvaTor")]
    public class RulesTests
    {
        /// <summary>Runs the body with config.json beside PelvaTor replaced by the given text (null: no file).</summary>
        private static void WithConfig(string json, Action<string> body)
        {
            var file = Path.Combine(System.Windows.Forms.Application.StartupPath, "config.json");
            var kept = File.ReadAllText(file);
            try
            {
                if (json == null) File.Delete(file); else File.WriteAllText(file, json);
                body(file);
            }
            finally
            {
                File.WriteAllText(file, kept);
                File.Delete(file + "_backup");
            }
        }

        [Fact]
        public void TheSettingsFileGivesTheRenderSettings()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithConfig(File.ReadAllText(Path.Combine(PelvaTorRun.OutputFolder, "config.json")).Replace("\"MeinBild\"", "\"Kueche\"").Replace("\"RayTracingImageWidth\": \"480\"", "\"RayTracingImageWidth\": \"1024\""), file =>
            {
                var settings = new AppSettings();
                Assert.False(settings.UsingDefaultValues);
                Assert.Equal(1024, settings.RayTracingImageWidth);
                Assert.Equal(4, settings.MultiSampling);
                // Folder "BaseDirectory", name and the format's name as extension.
                Assert.Equal(AppDomain.CurrentDomain.BaseDirectory + "Kueche.Png", settings.RayTracingImage);
                Assert.Equal("Viewer", settings.UserMode);
            });
        }

        [Fact]
        public void ASettingsFileWithABadValueRunsOnDefaultsAndIsNotOverwritten()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var broken = File.ReadAllText(Path.Combine(PelvaTorRun.OutputFolder, "config.json")).Replace("\"MultiSampling\": \"4\"", "\"MultiSampling\": \"four\"");
            WithConfig(broken, file =>
            {
                var settings = new AppSettings();
                Assert.True(settings.UsingDefaultValues);

                // The user may still repair the file: saving leaves it as it is.
                settings.UpdateAppSettingsInDatabase();
                Assert.Equal(broken, File.ReadAllText(file));
            });
        }

        [Fact]
        public void WithoutASettingsFileOneWithTheDefaultsIsWrittenAndUsed()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithConfig(null, file =>
            {
                var settings = new AppSettings();
                Assert.False(settings.UsingDefaultValues);
                Assert.Equal("MeinBild", (string)Newtonsoft.Json.Linq.JObject.Parse(File.ReadAllText(file))["RayTracingImageName"]);
            });
        }

        [Fact]
        public void AnExportCountsAsLockedWhileOpenOrMissing()
        {
            // The check needs nothing of the window, so it runs on an instance without one.
            var form = FormatterServices.GetUninitializedObject(typeof(global::PelvaTor.PelvaTor));
            var file = Path.Combine(PelvaTorRun.NewSceneFolder(), "OGL.xml");
            Func<string, bool> locked = f => (bool)PelvaTorRun.Call(form, "IsFileLocked", new FileInfo(f));

            try
            {
                Assert.False(locked(file));
                using (new FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read))
                    Assert.True(locked(file));
                Assert.True(locked(file + ".missing"));
            }
            finally { PelvaTorRun.DeleteFolder(Path.GetDirectoryName(file)); }
        }

        [Fact]
        public void ASphereWithoutItsBackgroundStaysDrawnWhenGlassyModeChangesTheAlpha()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            var form = PelvaTorRun.OpenObserver(Path.Combine(folder, "OGL.xml"));
            try
            {
                // A lamp shade whose texture background was removed (varying alpha values).
                var shade = new SphereExtension { Name = "Lampe", Radius = 100 };
                shade.MaterialExt.HasVaryingAlphaChannelValues = true;
                form.SceneControlExtension.SceneControl.Scene.SceneContainer.AddChild(shade);
                shade.CreateInContext(form.SceneControlExtension.SceneControl.OpenGL);

                PelvaTorRun.Call(form, "buttonItemSetModeGlassy_Click", null, EventArgs.Empty);
                Assert.True(shade.IsCreatedInContext);
            }
            finally { form.Dispose(); }
        }
    }
}
