using System.Drawing;
using System.IO;
using Xunit;

namespace PelvaTor.Tests
{
    /// <summary>PelvaTor.exe started as 3DGENERATOR and users start it.</summary>
    [Collection("PelvaTor")]
    public class StartModeTests
    {
        [Fact]
        public void SilentModeRendersTheSceneToABitmapOfTheAskedSizeAndEnds()
        {
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            PelvaTorRun.SetRegistry("PelvaTorImageIsRendered", "0");
            try
            {
                using (var p = PelvaTorRun.Start(folder, "-s", Path.Combine(folder, "OGL.xml"), Path.Combine(folder, "render"), "64", "48", "1", "0"))
                    Assert.True(p.WaitForExit(120000), "silent mode did not end");

                // The image name gets the format as extension.
                var image = Path.Combine(folder, "render.Bmp");
                Assert.True(File.Exists(image));
                using (var bmp = new Bitmap(image))
                {
                    Assert.Equal(new Size(64, 48), bmp.Size);
                    // The scene is drawn on the white ray-tracing background: not every pixel is white.
                    var seen = false;
                    for (var x = 0; x < bmp.Width && !seen; x++)
                        for (var y = 0; y < bmp.Height && !seen; y++)
                            seen = bmp.GetPixel(x, y).ToArgb() != Color.White.ToArgb();
                    Assert.True(seen, "the image holds nothing of the scene");
                }
                // 3DGENERATOR learns through the registry that the image is there.
                Assert.Equal("1", PelvaTorRun.GetRegistry("PelvaTorImageIsRendered"));
            }
            finally
            {
                PelvaTorRun.RestoreConfig();
                PelvaTorRun.DeleteFolder(folder);
            }
        }

        [Fact]
        public void SilentModeRendersWithoutATextureFolderInTheRegistry()
        {
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", null);
            PelvaTorRun.SetRegistry("PelvaTorImageIsRendered", "0");
            try
            {
                using (var p = PelvaTorRun.Start(folder, "-s", Path.Combine(folder, "OGL.xml"), Path.Combine(folder, "render"), "64", "48", "1", "0"))
                    Assert.True(p.WaitForExit(120000), "silent mode did not end");

                Assert.True(File.Exists(Path.Combine(folder, "render.Bmp")));
                Assert.Equal("1", PelvaTorRun.GetRegistry("PelvaTorImageIsRendered"));
            }
            finally
            {
                PelvaTorRun.RestoreConfig();
                PelvaTorRun.DeleteFolder(folder);
            }
        }

        [Fact]
        public void ASilentRenderOfASceneThatCannotBeReadLogsTheErrorAndSetsNoFlag()
        {
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            PelvaTorRun.SetRegistry("PelvaTorImageIsRendered", "0");
            // A Session without a Kamera is refused by the reader.
            File.WriteAllText(Path.Combine(folder, "OGL.xml"), "<Session/>");
            try
            {
                using (var p = PelvaTorRun.Start(folder, "-s", Path.Combine(folder, "OGL.xml"), Path.Combine(folder, "render"), "64", "48", "1", "0"))
                    Assert.True(p.WaitForExit(120000), "silent mode did not end");

                Assert.Contains("Silent mode rendering failed", PelvaTorRun.ReadShared(Path.Combine(folder, "error.log")));
                Assert.False(File.Exists(Path.Combine(folder, "render.Bmp")));
                Assert.Equal("0", PelvaTorRun.GetRegistry("PelvaTorImageIsRendered"));
            }
            finally
            {
                PelvaTorRun.RestoreConfig();
                PelvaTorRun.DeleteFolder(folder);
            }
        }

        [Fact]
        public void ABadStartShowsTheCrashReportAndKeepsItOpen()
        {
            var folder = PelvaTorRun.NewSceneFolder();

            // "-s" without its values.
            using (var p = PelvaTorRun.Start(folder, "-s", Path.Combine(folder, "OGL.xml")))
            {
                try
                {
                    Assert.True(PelvaTorRun.WaitFor(() => PelvaTorRun.ReadShared(Path.Combine(folder, "info.log")).Contains("Report shown: Error at application start"), 60),
                        "no crash report");
                    Assert.False(p.HasExited, "the crash report must stay open");
                }
                finally
                {
                    if (!p.HasExited)
                        p.Kill();
                    p.WaitForExit(10000);
                    PelvaTorRun.RestoreConfig();
                    PelvaTorRun.DeleteFolder(folder);
                }
            }
        }
    }
}
