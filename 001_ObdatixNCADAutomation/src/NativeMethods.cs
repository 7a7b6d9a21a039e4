using System;
using System.Text;
using System.Runtime.InteropServices;

namespace Obdatix.NCAD.Automation
{
    public static partial class Win32Api
    {
        /// <summary>
        /// The internal native methods.
        /// </summary>
        internal static class NativeMethods
        {
            /// <summary>
            /// Finds the window.
            /// </summary>
            /// <param name="lpClassName">Name of the lp class.</param>
            /// <param name="lpWindowName">Name of the lp window.</param>
            /// <returns>Hanlde to the window or 0 on error.</returns>
            [DllImport("user32.dll", SetLastError = true)]
            internal static extern IntPtr FindWindow(string lpClassName, string lpWindowName);

            /// <summary>
            /// Enumerates all top-level windows on the screen by passing the handle to each window, 
            /// in turn, to an application-defined callback function.
            /// An application must install the callback function by specifying the address of the 
            /// callback function as a parameter when it calls the EnumWindows function.
            /// </summary>
            /// <param name="lpEnumFunc">The lp enum func.</param>
            /// <param name="lParam">The l param.</param>
            /// <returns></returns>
            [DllImport("user32.dll")]
            internal static extern bool EnumWindows(EnumWindowsProcPtr lpEnumFunc, IntPtr lParam);

            /// <summary>
            /// Copies the text of the specified window's title bar (if it has one) into a buffer. 
            /// If the specified window is a control, the text of the control is copied. 
            /// However, GetWindowText cannot retrieve the text of 
            /// a control in another application.
            /// </summary>
            /// <param name="hWnd">The h WND.</param>
            /// <param name="text">The text.</param>
            /// <param name="count">The count.</param>
            /// <returns></returns>
            [DllImport("user32.dll")]
            internal static extern int GetWindowText(IntPtr hWnd, StringBuilder text, int count);

            /// <summary>
            /// Retrieves the name of the class to which the specified window belongs.
            /// </summary>
            /// <param name="hWnd">The h WND.</param>
            /// <param name="text">The text.</param>
            /// <param name="count">The count.</param>
            /// <returns>
            /// If the function succeeds, the return value is the number of characters copied 
            /// to the buffer, not including the terminating null character.
            /// If the function fails, the return value is 0.
            /// </returns>
            [DllImport("user32.dll")]
            internal static extern int GetClassName(IntPtr hWnd, StringBuilder lpClassName, int count);

            /// <summary>
            /// Retrieves the length, in characters, of the 
            /// specified window's title bar text (if the window has a title bar).
            /// If the specified window is a control, 
            /// the function retrieves the length of the text within the control. 
            /// </summary>
            /// <param name="hWnd">The h WND.</param>
            /// <returns>
            /// If the function succeeds, the return value is the length, 
            /// in characters, of the text.
            /// Under certain conditions, this value may actually be greater than 
            /// the length of the text. 
            /// If the window has no text,the return value is zero. 
            /// To get extended error information, call GetLastError.
            /// </returns>
            [DllImport("user32.dll", EntryPoint = "GetWindowTextLengthW", ExactSpelling = true, CharSet = CharSet.Unicode, SetLastError = true)]
            internal static extern int GetWindowTextLength(IntPtr hWnd);

            /// <summary>
            /// Allows an application to examine or modify 
            /// the attributes of a specified window.
            /// </summary>
            /// <param name="hWnd">The h WND.</param>
            /// <param name="nIndex">The nindex.</param>
            /// <returns>
            /// If the function succeeds, the return value is 
            /// the requested 32-bit value.
            /// If the function fails, the return value is 0. 
            /// To get extended error information, call GetLastError.
            /// </returns>
            [DllImport("user32.dll", SetLastError = true)]
            internal static extern int GetWindowLong(IntPtr hWnd, int nIndex);

            /// <summary>
            /// Brings the thread that created the specified window into the foreground 
            /// and activates the window. Keyboard input is directed to the window, and various
            /// visual cues are changed for the user. The system assigns a slightly higher priority 
            /// to the thread that created the foreground window than it does to other threads.
            /// </summary>
            /// <param name="hwnd">The hwnd.</param>
            /// <returns>
            ///     If the window was brought to the foreground, the return value is nonzero.
            /// </returns>
            [DllImport("user32.dll", CallingConvention = CallingConvention.StdCall)]
            internal static extern int SetForegroundWindow(IntPtr hwnd);

            /// <summary>
            /// Retrieves information about a specified title bar control.
            /// </summary>
            /// <param name="hwnd">The hwnd.</param>
            /// <param name="ti">The title bar information.</param>
            /// <returns>
            /// If the function succeeds, the return value is nonzero.
            /// If the function fails, the return value is zero. 
            /// To get extended error information, call GetLastError.
            /// </returns>
            [DllImport("user32.dll", SetLastError = true)]
            internal static extern int GetTitleBarInfo(IntPtr hwnd, ref TITLEBARINFO ti);

            /// <summary>
            /// The delegate prototype used for use with the <see cref="EnumWindows"/> function.
            /// </summary>
            /// <param name="hWnd">The handle of the parent window.</param>
            /// <param name="lParam">The handle of the child window.</param>
            /// <returns>True if not file window found.</returns>
            internal delegate bool EnumWindowsProcPtr(IntPtr hWnd, IntPtr lParam);
        }
    }
}
