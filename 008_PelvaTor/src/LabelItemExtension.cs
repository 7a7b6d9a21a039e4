/*
 * Extends the DotNetBar label item with a settable full image name.
 */
using DevComponents.DotNetBar;

namespace PelvaTor
{
    public class LabelItemExtension : LabelItem
    {
        public string FullImageName { get; set; }
        public LabelItemExtension(string name) : base(name) { }
    }
}
