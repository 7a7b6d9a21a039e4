using System.Drawing;
using CoreExtension.CoreExtension;

namespace SceneControlExtension.Helper
{
    /// <summary>
    /// Helpers for filling a texture's pixel store from bitmap bytes.
    /// </summary>
    public static class ImageDictionaryHelper
    {
        /// <summary>
        /// Stores the pixel at the row-major index from its alpha, red, green and blue bytes,
        /// replacing any value already there.
        /// </summary>
        public static void AddOrUpdate(this ImageDictionary image, int index, byte alpha, byte red, byte green, byte blue)
        {
            image[index] = Color.FromArgb(alpha, red, green, blue);
        }
    }
}
