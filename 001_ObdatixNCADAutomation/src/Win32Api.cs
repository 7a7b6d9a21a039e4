using System;
using System.Runtime.InteropServices;
using System.Text;

namespace Obdatix.NCAD.Automation
{
    public static partial class Win32Api
    {
        /// <summary>
        /// Title bar information (GetTitleBarInfo).
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        public struct TITLEBARINFO
        {
            public int cbSize;
            public int rcTitleBarLeft;
            public int rcTitleBarTop;
            public int rcTitleBarRight;
            public int rcTitleBarBottom;
            [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)]
            public int[] rgstate;
        }

        /// <summary>
        /// Gets the title text of a window.
        /// </summary>
        /// <param name="hWnd">The window handle.</param>
        /// <returns>The title text, empty if the window has none.</returns>
        public static string GetWindowText(IntPtr hWnd)
        {
            int length = NativeMethods.GetWindowTextLength(hWnd);
            if (length <= 0) return string.Empty;
            StringBuilder text = new StringBuilder(length + 1);
            NativeMethods.GetWindowText(hWnd, text, text.Capacity);
            return text.ToString();
        }
    }
}
