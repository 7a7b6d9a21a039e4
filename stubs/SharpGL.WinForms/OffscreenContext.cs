// Stand-in for SharpGL.WinForms (SharpGL's WinForms controls): the OpenGL context the control
// draws into. There is no Win32 OpenGL here; under X (e.g. Xvfb) an offscreen GLX pbuffer context
// is made instead and kept current on the control's thread. Where none can be made, the control
// works without one (OpenGL calls then do nothing).
using System;
using System.Runtime.InteropServices;

namespace SharpGL
{
    internal sealed class OffscreenContext : IDisposable
    {
        private const string LibGL = "libGL.so.1";
        private const string LibX11 = "libX11.so.6";

        [DllImport(LibX11)] private static extern IntPtr XOpenDisplay(IntPtr name);
        [DllImport(LibX11)] private static extern int XDefaultScreen(IntPtr display);
        [DllImport(LibX11)] private static extern int XFree(IntPtr data);
        [DllImport(LibX11)] private static extern int XCloseDisplay(IntPtr display);
        [DllImport(LibGL)] private static extern IntPtr glXChooseFBConfig(IntPtr display, int screen, int[] attributes, out int count);
        [DllImport(LibGL)] private static extern IntPtr glXCreateNewContext(IntPtr display, IntPtr config, int renderType, IntPtr share, bool direct);
        [DllImport(LibGL)] private static extern IntPtr glXCreatePbuffer(IntPtr display, IntPtr config, int[] attributes);
        [DllImport(LibGL)] private static extern void glXDestroyPbuffer(IntPtr display, IntPtr pbuffer);
        [DllImport(LibGL)] private static extern bool glXMakeContextCurrent(IntPtr display, IntPtr draw, IntPtr read, IntPtr context);
        [DllImport(LibGL)] private static extern void glXDestroyContext(IntPtr display, IntPtr context);

        private const int GLX_DOUBLEBUFFER = 5, GLX_RED_SIZE = 8, GLX_GREEN_SIZE = 9, GLX_BLUE_SIZE = 10,
            GLX_ALPHA_SIZE = 11, GLX_DEPTH_SIZE = 12, GLX_DRAWABLE_TYPE = 0x8010, GLX_RENDER_TYPE = 0x8011,
            GLX_RGBA_TYPE = 0x8014, GLX_PBUFFER_BIT = 0x4, GLX_RGBA_BIT = 0x1, GLX_PBUFFER_HEIGHT = 0x8040,
            GLX_PBUFFER_WIDTH = 0x8041;

        private IntPtr _display, _config, _context, _pbuffer;

        public int Width { get; private set; }
        public int Height { get; private set; }

        /// <summary>
        /// Makes a context with a pbuffer of the given size, or returns null when this machine
        /// has no X display or GLX.
        /// </summary>
        public static OffscreenContext TryCreate(int width, int height)
        {
            try
            {
                if (string.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY"))) return null;
                var c = new OffscreenContext();
                c._display = XOpenDisplay(IntPtr.Zero);
                if (c._display == IntPtr.Zero) return null;
                int[] attributes =
                {
                    GLX_DRAWABLE_TYPE, GLX_PBUFFER_BIT, GLX_RENDER_TYPE, GLX_RGBA_BIT, GLX_RED_SIZE, 8, GLX_GREEN_SIZE, 8,
                    GLX_BLUE_SIZE, 8, GLX_DEPTH_SIZE, 24, GLX_DOUBLEBUFFER, 0, 0
                };
                IntPtr configs = glXChooseFBConfig(c._display, XDefaultScreen(c._display), attributes, out int count);
                if (configs == IntPtr.Zero || count == 0) return null;
                c._config = Marshal.ReadIntPtr(configs);
                XFree(configs);
                c._context = glXCreateNewContext(c._display, c._config, GLX_RGBA_TYPE, IntPtr.Zero, true);
                if (c._context == IntPtr.Zero) return null;
                return c.Resize(width, height) ? c : null;
            }
            catch (Exception)
            {
                // DllNotFoundException / EntryPointNotFoundException: no X or GLX here.
                return null;
            }
        }

        /// <summary>
        /// Replaces the pbuffer by one of the new size and makes the context current on it.
        /// </summary>
        public bool Resize(int width, int height)
        {
            width = Math.Max(1, width);
            height = Math.Max(1, height);
            if (_pbuffer != IntPtr.Zero && width == Width && height == Height) return MakeCurrent();
            IntPtr old = _pbuffer;
            _pbuffer = glXCreatePbuffer(_display, _config, new[] { GLX_PBUFFER_WIDTH, width, GLX_PBUFFER_HEIGHT, height, 0 });
            if (_pbuffer == IntPtr.Zero)
            {
                _pbuffer = old;
                return false;
            }
            Width = width;
            Height = height;
            bool current = MakeCurrent();
            if (old != IntPtr.Zero) glXDestroyPbuffer(_display, old);
            return current;
        }

        public bool MakeCurrent()
        {
            return glXMakeContextCurrent(_display, _pbuffer, _pbuffer, _context);
        }

        public void Dispose()
        {
            if (_display == IntPtr.Zero) return;
            glXMakeContextCurrent(_display, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero);
            if (_pbuffer != IntPtr.Zero) glXDestroyPbuffer(_display, _pbuffer);
            if (_context != IntPtr.Zero) glXDestroyContext(_display, _context);
            XCloseDisplay(_display);
            _pbuffer = _context = _display = IntPtr.Zero;
        }
    }
}
