// Stand-in for SharpGL.WinForms (SharpGL's WinForms controls OpenGLControl and SceneControl).
// A plain UserControl that holds its Scene and OpenGL objects, raises the mouse events and, on
// each paint (on its timer when the render trigger is TimerBased), draws the scene and raises the
// OpenGLDraw event. There is no Win32 OpenGL context: where X offers GLX, the drawing goes to an
// offscreen context (OffscreenContext) whose pixels are copied onto the control; otherwise the
// control only clears to its back colour.
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using SharpGL.SceneGraph;
using SharpGL.Version;

namespace SharpGL
{
    public enum RenderTrigger
    {
        TimerBased,
        Manual
    }

    public class RenderEventArgs : EventArgs
    {
        public RenderEventArgs(Graphics graphics)
        {
            Graphics = graphics;
        }

        public Graphics Graphics { get; }
    }

    public delegate void RenderEventHandler(object sender, RenderEventArgs args);

    public class OpenGLControl : UserControl, ISupportInitialize
    {
        private readonly Timer _timer = new Timer();
        private readonly Stopwatch _frameWatch = new Stopwatch();
        private int _frameRate = 28;
        private RenderTrigger _renderTrigger = RenderTrigger.TimerBased;

        private OffscreenContext _context;
        private byte[] _pixels;

        public OpenGLControl()
        {
            OpenGL = new OpenGL();
            DoubleBuffered = true;
            BackColor = Color.Black;
            _timer.Tick += (s, e) => Invalidate();
            UpdateTimer();
            _context = OffscreenContext.TryCreate(Math.Max(1, Width), Math.Max(1, Height));
        }

        /// <summary>
        /// Whether an OpenGL context is current for this control's drawing.
        /// </summary>
        [Browsable(false)]
        public bool HasContext => _context != null;

        /// <summary>
        /// Draws the control's own content into the current context before OpenGLDraw is raised.
        /// </summary>
        protected virtual void DoOpenGLDraw()
        {
        }

        /// <summary>
        /// Called after the context has been resized to the control.
        /// </summary>
        protected virtual void OnContextResized(int width, int height)
        {
            OpenGL.Viewport(0, 0, width, height);
        }

        [Browsable(false)]
        public OpenGL OpenGL { get; }

        public bool DrawFPS { get; set; }

        public OpenGLVersion OpenGLVersion { get; set; } = OpenGLVersion.OpenGL2_1;

        public RenderContextType RenderContextType { get; set; } = RenderContextType.NativeWindow;

        public int FrameRate
        {
            get => _frameRate;
            set { _frameRate = Math.Max(1, value); UpdateTimer(); }
        }

        public RenderTrigger RenderTrigger
        {
            get => _renderTrigger;
            set { _renderTrigger = value; UpdateTimer(); }
        }

        /// <summary>
        /// Time the last frame's draw handlers took.
        /// </summary>
        public double FrameTime { get; private set; }

        public event RenderEventHandler OpenGLDraw;
        public event RenderEventHandler GDIDraw;
        public event EventHandler OpenGLInitialized;
        public event EventHandler Resized;

        private void UpdateTimer()
        {
            // at most 20 frames a second: the drawing is done in software here
            _timer.Interval = Math.Max(50, 1000 / _frameRate);
            _timer.Enabled = _renderTrigger == RenderTrigger.TimerBased && !DesignMode;
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
            OpenGLInitialized?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>
        /// Draws one frame now.
        /// </summary>
        public void DoRender()
        {
            Invalidate();
            Update();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            _frameWatch.Restart();
            var args = new RenderEventArgs(e.Graphics);
            if (_context != null && Width > 0 && Height > 0)
            {
                try
                {
                    if (_context.Width != Width || _context.Height != Height)
                    {
                        _context.Resize(Width, Height);
                        OnContextResized(Width, Height);
                    }
                    else
                    {
                        _context.MakeCurrent();
                    }
                    DoOpenGLDraw();
                    OpenGLDraw?.Invoke(this, args);
                    OpenGL.Finish();
                    BlitContext(e.Graphics);
                }
                catch (DllNotFoundException ex)
                {
                    // e.g. no GLU library: go on without drawing through OpenGL
                    Trace.WriteLine("OpenGL drawing switched off: " + ex.Message);
                    _context.Dispose();
                    _context = null;
                }
            }
            else
            {
                OpenGLDraw?.Invoke(this, args);
            }
            GDIDraw?.Invoke(this, args);
            _frameWatch.Stop();
            FrameTime = _frameWatch.Elapsed.TotalMilliseconds;
            if (DrawFPS)
            {
                using (var brush = new SolidBrush(Color.Yellow))
                {
                    double fps = FrameTime > 0 ? 1000.0 / FrameTime : _frameRate;
                    e.Graphics.DrawString(string.Format("Draw time: {0:0.00}ms ({1:0.0} FPS)", FrameTime, Math.Min(fps, _frameRate)), Font, brush, 4, 4);
                }
            }
        }

        /// <summary>
        /// Copies the context's pixels (bottom row first) onto the control.
        /// </summary>
        private void BlitContext(Graphics graphics)
        {
            int w = _context.Width, h = _context.Height;
            if (_pixels == null || _pixels.Length != w * h * 4) _pixels = new byte[w * h * 4];
            OpenGL.ReadPixels(0, 0, w, h, OpenGL.GL_BGRA, OpenGL.GL_UNSIGNED_BYTE, _pixels);
            using (var bitmap = new Bitmap(w, h, PixelFormat.Format32bppRgb))
            {
                var data = bitmap.LockBits(new Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format32bppRgb);
                for (int y = 0; y < h; y++)
                {
                    Marshal.Copy(_pixels, (h - 1 - y) * w * 4, data.Scan0 + y * data.Stride, w * 4);
                }
                bitmap.UnlockBits(data);
                graphics.DrawImageUnscaled(bitmap, 0, 0);
            }
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            base.OnSizeChanged(e);
            Resized?.Invoke(this, e);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                _timer.Dispose();
                _context?.Dispose();
                _context = null;
            }
            base.Dispose(disposing);
        }
    }

    public class SceneControl : OpenGLControl
    {
        public SceneControl()
        {
            Scene = new Scene { CurrentCamera = new SharpGL.SceneGraph.Cameras.LookAtCamera() };
            Scene.OpenGL = OpenGL;
        }

        protected override void OnContextResized(int width, int height)
        {
            Scene.Resize(width, height);
        }

        protected override void DoOpenGLDraw()
        {
            Scene.Draw();
        }

        [Browsable(false)]
        public Scene Scene { get; set; }
    }
}
