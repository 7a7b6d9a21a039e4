// Stand-in for CoreExtension (the viewer's render engine): the image filters for stereo output,
// anaglyph (red/cyan) and side-by-side cardboard pictures, and the fish-eye lens distortion.
using System;
using System.Drawing;
using System.Drawing.Imaging;

namespace CoreExtension.ImageFilter
{
    public class Anaglyph
    {
        public enum AnaglyphType
        {
            /// <summary>Red from the left view, green and blue from the right.</summary>
            Color,
            /// <summary>Red is the left view's grey value, green and blue from the right.</summary>
            HalfColor,
            /// <summary>Grey left view in red, grey right view in green and blue.</summary>
            Mono,
            /// <summary>Red from the left view's green and blue, which reduces retinal rivalry.</summary>
            OptimizedAnaglyph,
            /// <summary>Left and right views side by side.</summary>
            Cardboard
        }

        private static int Grey(Color c)
        {
            return (int)Math.Round(0.299 * c.R + 0.587 * c.G + 0.114 * c.B);
        }

        public static Bitmap CreateAnaglyphBitmap(Bitmap left, Bitmap right, AnaglyphType type)
        {
            if (type == AnaglyphType.Cardboard)
            {
                var sideBySide = new Bitmap(left.Width + right.Width, Math.Max(left.Height, right.Height));
                using (var g = Graphics.FromImage(sideBySide))
                {
                    g.Clear(System.Drawing.Color.Black);
                    g.DrawImage(left, 0, 0, left.Width, left.Height);
                    g.DrawImage(right, left.Width, 0, right.Width, right.Height);
                }
                return sideBySide;
            }

            int width = Math.Min(left.Width, right.Width);
            int height = Math.Min(left.Height, right.Height);
            var result = new Bitmap(width, height, PixelFormat.Format24bppRgb);
            for (int y = 0; y < height; y++)
            {
                for (int x = 0; x < width; x++)
                {
                    Color l = left.GetPixel(x, y);
                    Color r = right.GetPixel(x, y);
                    int red, green, blue;
                    switch (type)
                    {
                        case AnaglyphType.HalfColor:
                            red = Grey(l); green = r.G; blue = r.B;
                            break;
                        case AnaglyphType.Mono:
                            red = Grey(l); green = Grey(r); blue = Grey(r);
                            break;
                        case AnaglyphType.OptimizedAnaglyph:
                            red = (int)Math.Min(255, Math.Round(0.7 * l.G + 0.3 * l.B)); green = r.G; blue = r.B;
                            break;
                        default:
                            red = l.R; green = r.G; blue = r.B;
                            break;
                    }
                    result.SetPixel(x, y, System.Drawing.Color.FromArgb(red, green, blue));
                }
            }
            return result;
        }
    }

    public static class FishEye
    {
        /// <summary>
        /// Barrel distortion as a cardboard lens needs it: an output pixel at normalised radius r
        /// takes the source pixel at r * (1 + k * r^2); outside the source stays black.
        /// </summary>
        public static Bitmap Apply(Bitmap source, float k)
        {
            int width = source.Width, height = source.Height;
            var result = new Bitmap(width, height, PixelFormat.Format24bppRgb);
            double cx = width / 2.0, cy = height / 2.0;
            double norm = Math.Sqrt(cx * cx + cy * cy);
            for (int y = 0; y < height; y++)
            {
                for (int x = 0; x < width; x++)
                {
                    double dx = (x - cx) / norm, dy = (y - cy) / norm;
                    double r2 = dx * dx + dy * dy;
                    double f = 1 + k * r2;
                    int sx = (int)Math.Round(cx + dx * f * norm);
                    int sy = (int)Math.Round(cy + dy * f * norm);
                    result.SetPixel(x, y, sx >= 0 && sx < width && sy >= 0 && sy < height ? source.GetPixel(sx, sy) : Color.Black);
                }
            }
            return result;
        }
    }
}
