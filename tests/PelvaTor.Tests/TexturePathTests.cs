using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using Xunit;

namespace PelvaTor.Tests
{
    /// <summary>Issue 15: texture paths of a 3DGENERATOR scene (".\name.png") under Mono.</summary>
    [Collection("PelvaTor")]
    public class TexturePathTests
    {
        [Fact]
        public void SilentRenderShowsTheTextureOfARelativeBackslashPath()
        {
            // The sample scene names its texture ".\holz.png"; it becomes a plain blue picture.
            var folder = PelvaTorRun.NewSceneFolder();
            using (var texture = new Bitmap(8, 8))
            {
                using (var g = Graphics.FromImage(texture))
                    g.Clear(Color.Blue);
                texture.Save(Path.Combine(folder, "holz.png"), ImageFormat.Png);
            }
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            try
            {
                using (var p = PelvaTorRun.Start(folder, "-s", Path.Combine(folder, "OGL.xml"), Path.Combine(folder, "render"), "64", "48", "1", "0"))
                    Assert.True(p.WaitForExit(120000), "silent mode did not end");

                // The cabinet's bottom board, seen from the front, lies at the lower middle.
                using (var bmp = new Bitmap(Path.Combine(folder, "render.Bmp")))
                {
                    var c = bmp.GetPixel(32, 44);
                    Assert.True(c.B > 150 && c.R < 60 && c.G < 60, "the bottom board shows " + c + ", not its blue texture");
                }
            }
            finally
            {
                PelvaTorRun.RestoreConfig();
                PelvaTorRun.DeleteFolder(folder);
            }
        }
    }
}
