using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Management;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using CoreExtension.AssetsExtension;
using CoreExtension.CoreExtension;
using CoreExtension.EffectsExtension;
using CoreExtension.ImportContainer;
using CoreExtension.LightingExtension;
using CoreExtension.PrimitivesExtension;
using NLog;
using SharpGL;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Assets;
using SharpGL.SceneGraph.Cameras;
using SharpGL.SceneGraph.Core;
using SharpGL.SceneGraph.Effects;
using SharpGL.SceneGraph.Lighting;
using SharpGL.SceneGraph.Primitives;
using SharpGL.SceneGraph.Shaders;
using SceneControlExtension.Helper;
using SceneControlExtension.Properties;

namespace SceneControlExtension
{
    /// <summary>
    /// A SharpGL user control for rendering OpenGL scenes for CAD/CAM/CAE.
    /// </summary>
    public partial class SceneControlExtension : UserControl
    {
        /// <summary>
        /// custom logging framework property
        /// </summary>
        private static Logger _logger = LogManager.GetCurrentClassLogger();

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="SceneControlExtension" /> class.
        /// </summary>
        public SceneControlExtension()
        {
            Initialize(new SceneSettings());
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="SceneControlExtension"/> class.
        /// </summary>
        /// <param name="settings">The settings.</param>
        public SceneControlExtension(SceneSettings settings)
        {
            Initialize(settings);
        }

        /// <summary>
        /// Objects initialization
        /// </summary>
        /// <param name="settings">The settings.</param>
        private void Initialize(SceneSettings settings)
        {
            // include provided scene settings
            SceneSettings = settings;

            // default: debug message boxes are disabled
            ShowDebugMessageBoxes = false;

            // initzlize visual components
            InitializeComponent();

            // use OpenGL extension for camera light
            CameraLight = new LightExtension();

            // add empty root container
            SceneControl.Scene.SceneContainer.AddChild(new Folder());

            // initialize orthopraphic camera settings
            _orthoCameraSettings.Transformation = new LinearTransformationEffect();

            // initialize orthographic camera position settings
            SceneControl.Scene.SceneContainer.Effects.Clear();
            // Needs InitializeComponent above, which creates SceneControl. The view setters later
            // remove this effect by reference, so _orthoCameraSettings.Transformation must always
            // be the instance currently attached; the attributes effect added next stays in place.
            SceneControl.Scene.SceneContainer.AddEffect(_orthoCameraSettings.Transformation);

            // add default OpengGL attributes effect
            SceneControl.Scene.SceneContainer.AddEffect(_openGlAttributesEffect);

            // initialize multithreaded background worker for traycing
            InitMultithreadedTracing();

            // mouse move event to handle hovered elements
            MouseMove += OnMouseMove;
            
            // mouse draw fps
            SceneControl.DrawFPS = true;
        }

        /// <summary>
        /// Deactivate all scene rendering event handler
        /// </summary>
        private void DeactivateSceneRenderEvents()
        {
            _logger.Info("Removed all 'tracer' eventhandler from OpenGLDraw method");

            // Removing a handler that was never added does nothing, so this may be called any
            // number of times.
            SceneControl.OpenGLDraw -= DisplayRayTracer;
            SceneControl.OpenGLDraw -= DisplayPathTracer;
        }

        /// <summary>
        /// Initializes the multithreaded tracing.
        /// </summary>
        private void InitMultithreadedTracing()
        {
            // background worker threads for ray tracing and path tracing
            _rayTracingWorker = new BackgroundWorker();
            _rayTracingWorker.WorkerReportsProgress = true;
            // Required for CancelAsync, which otherwise throws InvalidOperationException.
            _rayTracingWorker.WorkerSupportsCancellation = true;
            _rayTracingWorker.DoWork += backgroundWorkerRayTracer_DoWork;
            // RunWorkerCompleted is raised on the thread that called RunWorkerAsync when it has a
            // synchronization context, which lets the completed handlers update labels.
            _rayTracingWorker.RunWorkerCompleted += backgroundWorkerRayTracer_RunWorkerCompleted;

            _pathTracingWorker = new BackgroundWorker();
            _pathTracingWorker.WorkerReportsProgress = true;
            _pathTracingWorker.WorkerSupportsCancellation = true;
            _pathTracingWorker.DoWork += backgroundWorkerPathTracer_DoWork;
            _pathTracingWorker.RunWorkerCompleted += backgroundWorkerPathTracer_RunWorkerCompleted;

            // Listed so CancelAllBackgroundWorker reaches both workers.
            _workers.Add(_rayTracingWorker);
            _workers.Add(_pathTracingWorker);

            // At most one tracing thread per logical processor.
            _tracingParallelOptions.MaxDegreeOfParallelism = Environment.ProcessorCount;
            // Only the first token; each trace creates a new source, because a cancelled source
            // stays cancelled.
            _tracingParallelOptions.CancellationToken = _tracingCancellationTokenSource.Token;
        }

        /// <summary>
        /// Cancels all the background worker for multithreaded tracing.
        /// </summary>
        private void CancelAllBackgroundWorker()
        {
            _logger.Info("Cancel all raytracing background worker");

            // deactivate all SharpGL events
            DeactivateSceneRenderEvents();

            // cancel the parallel for loop
            if (_tracingCancellationTokenSource != null)
            {
                // Makes the Parallel.For loops stop scheduling rows and throw
                // OperationCanceledException, which the DoWork handlers catch.
                _tracingCancellationTokenSource.Cancel();
            }

            // cancel all background worker
            foreach (BackgroundWorker worker in _workers)
            { 
                if (worker != null)
                {
                    // Only sets CancellationPending; the loops check it once per row, so a row in
                    // progress still finishes. The running flag below is cleared before the
                    // workers have stopped, and RayTrace catches the exception RunWorkerAsync
                    // throws while a worker is still busy.
                    worker.CancelAsync();
                }
            }

            // after all background workers have stopped
            SceneRenderingIsRunning = false;
        }

        #endregion Constructors

        #region Private classes

        /// <summary>
        /// Private class OrthoCameraSettings
        /// </summary>
        private struct OrthoCameraSettings
        {
            /// <summary>
            /// As a struct held in a field, members are assigned in place; a local copy would not
            /// write back. Left to Bottom hold the unscaled scene bounds of the current view.
            /// </summary>
            public float Left { get; set; }
            public float Right { get; set; }
            public float Top { get; set; }
            public float Bottom { get; set; }
            public float Near { get; set; }
            public float Far { get; set; }
            /// <summary>
            /// Smaller side over larger side, so within (0, 1] for a control of non-zero size.
            /// </summary>
            public double AspectRatio { get; set; }
            /// <summary>
            /// Selects which view ResetCamera rebuilds.
            /// </summary>
            public Enumerations.OrthoCameraMode Mode { get; set; }
            /// <summary>
            /// The effect instance currently attached to the scene container.
            /// </summary>
            public LinearTransformationEffect Transformation { get; set; }
        }

        /// <summary>
        /// enumeration SceneRendererType
        /// </summary>
        private enum SceneRendererType
        {
            /// <summary>
            /// Continuous variants start again after each mouse up or wheel step; Single renders
            /// once; None stops re-rendering.
            /// </summary>
            SingleRayTracer,
            ContinuousRayTracer,
            SinglePathTracer,
            ContinuousPathTracer,
            None
        }

        #endregion Private classes

        #region Private Properties and Methods

        /// <summary>
        /// OpenGLAttributesEffect for setting ClearColor
        /// </summary>
        private OpenGLAttributesEffect _openGlAttributesEffect = new OpenGLAttributesEffect(); 

        /// <summary>
        /// Collection of asset objects for mapping textures
        /// </summary>
        private Dictionary<string, Asset> _assetDictionary = new Dictionary<string, Asset>();

        /// <summary>
        /// texture for preview rendering
        /// </summary>
        private Texture _defaultTexture = new Texture();

        /// <summary>
        /// Sets the type of the scene renderer
        /// </summary>
        private SceneRendererType _sceneRendererType = SceneRendererType.None;

        /// <summary>
        /// Rendering stopwatch
        /// </summary>
        private Stopwatch _renderingStopwatch = new Stopwatch();

        /// <summary>
        /// Multithreaded background rendering
        /// </summary>
        private List<BackgroundWorker> _workers = new List<BackgroundWorker>();
        /// <summary>
        /// MaxDegreeOfParallelism and the token are set in InitMultithreadedTracing, and the token
        /// again for each trace.
        /// </summary>
        private ParallelOptions _tracingParallelOptions = new ParallelOptions();
        private CancellationTokenSource _tracingCancellationTokenSource = new CancellationTokenSource();

        /// <summary>
        /// Sets the graphic settings.
        /// </summary>
        private OrthoCameraSettings _orthoCameraSettings;

        #region Texture Methods

        /// <summary>
        /// Updates the textures.
        /// </summary>
        /// <param name="alphaChannelValue">The alpha channel value.</param>
        public void UpdateTextures(int alphaChannelValue)
        {
            // Per material: make sure the default file exists, load any path not yet cached,
            // reload when the cached alpha value differs, otherwise share the cached image and
            // texture. Assets that are not MaterialExtension are skipped.
            foreach (Asset asset in SceneControl.Scene.Assets)
            {
                if (asset is MaterialExtension material)
                {
                    // Matched as a literal relative path, so only materials naming exactly
                    // "default.jpg" trigger the file creation.
                    if (material.TexturePath == "default.jpg")
                    {
                        try
                        {
                            // create file located in calling project
                            CreateDefaultTextureFile();
                        }
                        catch (Exception ex)
                        {
                            _logger.Trace("Default Texture cannot be generated");
                            _logger.Debug(ex, "Default Texture cannot be generated");
                        }
                    }

                    // The first material seen for a path loads the file itself; continue skips the
                    // copy step because this material already holds the result.
                    if (!_assetDictionary.ContainsKey(material.TexturePath))
                    {
                        try
                        {
                            // create the texture from the provided filepath and add it to the dictionary
                            AddNewTextureToDirectory(material);
                        }
                        catch (Exception ex)
                        {
                            if (ShowDebugMessageBoxes)
                            {
                                MessageBox.Show("Error :: SceneControlExtension.CreateTexturesFromAssets(...)" +
                                                Environment.NewLine + Environment.NewLine + "Texture File not found." +
                                                Environment.NewLine + material.TexturePath);
                            }
                            else
                            {
                                _logger.Trace("Texture file " + material.TexturePath + " cannot be found");
                                _logger.Debug(ex, "Texture file " + material.TexturePath + " cannot be found");
                            }
                        }
                        finally
                        {
                            ForcePushingDefaultTexture();
                        }

                        continue;
                    }

                    // current run: check if alpha value has changed
                    MaterialExtension currentMaterial = _assetDictionary[material.TexturePath] as MaterialExtension;
                    // Only a changed alpha value triggers a reload; the reloaded material is
                    // cached under a suffixed key.
                    if (currentMaterial != null && currentMaterial.AlphaChannelValue != material.AlphaChannelValue)
                    {
                        try
                        {
                            AddNewTextureToDirectory(material);
                        }
                        catch (Exception ex)
                        {
                            if (ShowDebugMessageBoxes)
                            {
                                MessageBox.Show("Error :: SceneControlExtension.CreateTexturesFromAssets(...)" +
                                                Environment.NewLine + Environment.NewLine +
                                                "Texture File exists, but cannot be added again." + Environment.NewLine +
                                                material.TexturePath);
                            }
                            else
                            {
                                _logger.Trace("Texture file " + material.TexturePath + " cannot be found");
                                _logger.Debug(ex, "Texture file " + material.TexturePath + " cannot be found");
                            }
                        }
                        finally
                        {
                            ForcePushingDefaultTexture();
                        }

                        continue;
                    }

                    // current run: texture from dictionarie goes into material
                    try
                    {
                        if (currentMaterial != null)
                        {
                            // Materials with the same path share one Texture instance and its
                            // image data, so each file is read and uploaded only once per cache.
                            material.Image = currentMaterial.Image;
                            material.ImageWidth = currentMaterial.ImageWidth;
                            material.ImageHeight = currentMaterial.ImageHeight;
                            material.Texture = currentMaterial.Texture;
                            // Copied so the flag matches the pixel data it describes.
                            material.HasVaryingAlphaChannelValues = currentMaterial.HasVaryingAlphaChannelValues;
                        }
                    }
                    catch (Exception ex)
                    {
                        if (ShowDebugMessageBoxes)
                        {
                            MessageBox.Show("Error :: SceneControlExtension.CreateTexturesFromAssets(...)" +
                                            Environment.NewLine + Environment.NewLine +
                                            "Material exists, but could not be added again." + Environment.NewLine +
                                            material.TexturePath);
                        }
                        else
                        {
                            _logger.Trace("Existing texture " + material.TexturePath +
                                          " cannot be assigned to current material");
                            _logger.Debug(ex, "Existing texture " + material.TexturePath +
                                              " cannot be assigned to current material");
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Creates the textures from assets.
        /// </summary>
        /// <param name="alphaChannelValue">The alpha channel value.</param>
        public void CreateTexturesFromAssets(int alphaChannelValue)
        {
            // A new empty cache makes every texture path load again from disk.
            _assetDictionary = new Dictionary<string, Asset>();

            UpdateTextures(alphaChannelValue);
        }

        /// <summary>
        /// Creates the default texture file.
        /// </summary>
        public void CreateDefaultTextureFile()
        {
            // check if default exists in calling project directory
            if (!File.Exists("default.jpg"))
            {
                // Written to the working directory and never overwritten once present.
                Resources.defaultRenderingTexture.Save("default.jpg");
            }
        }

        /// <summary>
        /// Adds the new texture to directory.
        /// </summary>
        /// <param name="material">The material.</param>
        private unsafe void AddNewTextureToDirectory(MaterialExtension material)
        {
            // stopwatch
            var stopwatch = new Stopwatch();
            stopwatch.Start();

            Image image;

            // check if file exists and stop creating thread otherwise
            try
            {
                // A missing or unreadable file returns silently without caching anything, so the
                // next UpdateTextures call tries the path again.
                image = Image.FromFile(material.TexturePath.Replace('\\', Path.DirectorySeparatorChar), true);
            }
            catch (Exception)
            {
                // file doesn't exists (just to make sure ;-)
                return;
            }

            // use the image as bitmap
            Bitmap bitmap = (Bitmap)image;

            // Cloning into a 32 bpp format fixes the layout at 4 bytes per pixel, stored B, G, R,
            // A, which the pointer loops below rely on; a 24 bpp source would otherwise shift
            // every offset.
            Bitmap rotatedBitmap = (Bitmap)bitmap.Clone(new Rectangle(0, 0, bitmap.Width, bitmap.Height),
                PixelFormat.Format32bppArgb);
            image.Dispose();
            // Rotate180FlipX is a vertical flip only: row 0 becomes the bottom row, matching
            // OpenGL's bottom-left texture origin, and width and height stay unchanged.
            rotatedBitmap.RotateFlip(RotateFlipType.Rotate180FlipX);

            // e.g. remove acrylic if transparent values
            Bitmap imageWithoutAcrylic;
            // Background removal runs only for materials flagged for varying alpha; a range of 0
            // affects only pixels with all four channels at 0.
            if (material.HasVaryingAlphaChannelValues)
            {
                // preprocess image to cut out background :: make it transparent
                // used for acrylic glass when moving camera position in rendering preview
                byte valueRange = material.TransparentBackgroundRemovalValueRange;

                // Locked read-write because matching pixels are rewritten in place; the bitmap
                // must be unlocked before MakeTransparent or any other GDI+ call on it.
                BitmapData bitmapData1 = rotatedBitmap.LockBits(new Rectangle(0, 0, rotatedBitmap.Width, rotatedBitmap.Height), ImageLockMode.ReadWrite, rotatedBitmap.PixelFormat);

                // 32 / 8 = 4 bytes per pixel for the 32 bpp format used here.
                int bytesPerPixel = Image.GetPixelFormatSize(rotatedBitmap.PixelFormat) / 8;
                int widthInBytes = bitmapData1.Width * bytesPerPixel;
                byte* ptrFirstPixel = (byte*)bitmapData1.Scan0;

                // One iteration per row; each writes only bytes of its own row, so the rows need
                // no locking between them.
                Parallel.For(0, rotatedBitmap.Height, y =>
                {
                    // Rows start Stride bytes apart, which may include padding beyond
                    // widthInBytes.
                    byte* currentLine = ptrFirstPixel + (y * bitmapData1.Stride);
                    for (int i = 0; i < widthInBytes; i = i + bytesPerPixel)
                    {
                        byte blue = currentLine[i];
                        byte green = currentLine[i + 1];
                        byte red = currentLine[i + 2];
                        byte alpha = currentLine[i + 3];

                        // change pixel data
                        if (red <= valueRange && green <= valueRange && blue <= valueRange && alpha <= valueRange)
                        {
                            // A pixel whose four channels are all at or below valueRange becomes
                            // opaque white; e.g. with valueRange 10, (B5, G3, R0, A8) is replaced,
                            // but (B5, G3, R0, A200) is kept because alpha exceeds the range.
                            currentLine[i] = 255;
                            currentLine[i + 1] = 255;
                            currentLine[i + 2] = 255;
                            currentLine[i + 3] = 255;
                        }
                    }
                });

                rotatedBitmap.UnlockBits(bitmapData1);
                // Turns every pure white pixel transparent, including pixels that were already
                // white in the source, not only the ones replaced above.
                rotatedBitmap.MakeTransparent(Color.White);
            }

            material.ImageWidth = rotatedBitmap.Width;
            material.ImageHeight = rotatedBitmap.Height;

            // Sized for one entry per pixel, keyed by the index computed below.
            var argbColors =
                new ImageDictionary(
                    rotatedBitmap.Width * rotatedBitmap.Height);

            if (!material.HasVaryingAlphaChannelValues)
            {
                BitmapData bitmapData1 = rotatedBitmap.LockBits(new Rectangle(0, 0, rotatedBitmap.Width, rotatedBitmap.Height), ImageLockMode.ReadWrite, rotatedBitmap.PixelFormat);

                int bytesPerPixel = Image.GetPixelFormatSize(rotatedBitmap.PixelFormat) / 8;
                int widthInBytes = bitmapData1.Width * bytesPerPixel;
                byte* ptrFirstPixel = (byte*)bitmapData1.Scan0;

                Parallel.For(0, rotatedBitmap.Height, y =>
                {
                    byte* currentLine = ptrFirstPixel + (y * bitmapData1.Stride);
                    for (int i = 0; i < widthInBytes; i = i + bytesPerPixel)
                    {
                        byte blue = currentLine[i];
                        byte green = currentLine[i + 1];
                        byte red = currentLine[i + 2];
                        byte alpha = currentLine[i + 3];
                        // Row-major pixel index; at 4 bytes per pixel Stride / 4 is the row
                        // length, e.g. width 100, y = 2, i = 12 gives 2 * 100 + 3 = 203.
                        int index = y * (bitmapData1.Stride / bytesPerPixel) + (i / bytesPerPixel);

                        // Channels go in A, R, G, B order although memory holds B, G, R, A.
                        argbColors.AddOrUpdate(index, alpha, red, green, blue);
                    }
                });
                rotatedBitmap.UnlockBits(bitmapData1);
            }
            else
            {
                BitmapData bitmapData1 = rotatedBitmap.LockBits(new Rectangle(0, 0, rotatedBitmap.Width, rotatedBitmap.Height), ImageLockMode.ReadWrite, rotatedBitmap.PixelFormat);

                int bytesPerPixel = Image.GetPixelFormatSize(rotatedBitmap.PixelFormat) / 8;
                int widthInBytes = bitmapData1.Width * bytesPerPixel;
                byte* ptrFirstPixel = (byte*)bitmapData1.Scan0;

                Parallel.For(0, rotatedBitmap.Height, y =>
                {
                    byte* currentLine = ptrFirstPixel + (y * bitmapData1.Stride);
                    for (int i = 0; i < widthInBytes; i = i + bytesPerPixel)
                    {
                        byte blue = currentLine[i];
                        byte green = currentLine[i + 1];
                        byte red = currentLine[i + 2];
                        byte alpha = currentLine[i + 3];
                        int index = y * (bitmapData1.Stride / bytesPerPixel) + (i / bytesPerPixel);

                        argbColors.AddOrUpdate(index, alpha, red, green, blue);
                    }
                });
                rotatedBitmap.UnlockBits(bitmapData1);
            }

            material.Image = argbColors;
            material.Texture = new Texture();
            // The GL texture is built from a separate copy in the same non-premultiplied format
            // as the values read above.
            imageWithoutAcrylic = (Bitmap)rotatedBitmap.Clone(new Rectangle(0, 0, rotatedBitmap.Width, rotatedBitmap.Height),
                PixelFormat.Format32bppArgb);

            material.Texture.Create(SceneControl.Scene.OpenGL, imageWithoutAcrylic);
            imageWithoutAcrylic.Dispose();
            rotatedBitmap.Dispose();

            // add image to asset directory
            if (_assetDictionary.ContainsKey(material.TexturePath))
            {
                // A path already cached gets a key suffixed with the current entry count, e.g.
                // "wood.jpg" with 3 entries is stored as "wood.jpg3".
                _assetDictionary.Add(material.TexturePath + _assetDictionary.Count(), material);
            }
            else
            {
                _assetDictionary.Add(material.TexturePath, material);
            }

            stopwatch.Stop();
        }

        /// <summary>
        /// Hook for pushing the default texture into the scene; currently does nothing.
        /// </summary>
        public void ForcePushingDefaultTexture()
        {
        }

        /// <summary>
        /// Prepares the ray tracing preview with default texture.
        /// </summary>
        public void PrepareRayTracingPreviewWithDefaultTexture()
        {
            // remove failed because computer witches webcam on
            _defaultTexture.Destroy(SceneControl.Scene.OpenGL);

            // remove failed because computer witches webcam on
            var backupTexture = new Bitmap(Resources.defaultRenderingTexture);
            // Replaced after Destroy so the field never refers to a released texture; creation
            // works on a copy of the resource image.
            _defaultTexture = new Texture();
            _defaultTexture.Create(SceneControl.Scene.OpenGL, backupTexture);
        }

        /// <summary>
        /// Images to byte array.
        /// </summary>
        /// <param name="imageIn">The image in.</param>
        private byte[] ImageToByteArray(Image imageIn)
        {
            // PNG keeps the pixels lossless for the round trip through ByteArrayToImage.
            using (var ms = new MemoryStream())
            {
                imageIn.Save(ms, ImageFormat.Png);
                return ms.ToArray();
            }
        }

        /// <summary>
        /// Byte arrays to image.
        /// </summary>
        /// <param name="byteArrayIn">The byte array in.</param>
        private Image ByteArrayToImage(byte[] byteArrayIn)
        {
            // the stream must stay open for the lifetime of the image
            var ms = new MemoryStream(byteArrayIn);
            var returnImage = Image.FromStream(ms);
            return returnImage;
        }

        /// <summary>
        /// Updates the texture from default.
        /// </summary>
        /// <param name="material">The material.</param>
        public unsafe void UpdateTextureInAssetsDictionary(MaterialExtension material)
        {
            // stopwatch
            var stopwatch = new Stopwatch();
            stopwatch.Start();

            if (material == null) return;

            Image image;

            // check if file exists and stop creating thread otherwise
            try
            {
                image = Image.FromFile(material.TexturePath.Replace('\\', Path.DirectorySeparatorChar), true);
            }
            catch (Exception)
            {
                return;
            }

            // use the image as bitmap
            Bitmap bitmap = (Bitmap)image;

            // rotated 180 degrees vertical axis because image is rotated then
            Bitmap rotatedBitmap = (Bitmap)bitmap.Clone(new Rectangle(0, 0, bitmap.Width, bitmap.Height),
                PixelFormat.Format32bppArgb);
            image.Dispose();
            // Same vertical flip as above; this path clones to non-premultiplied ARGB and uploads
            // that bitmap directly.
            rotatedBitmap.RotateFlip(RotateFlipType.Rotate180FlipX);

            // remove acrylic if transparent values
            if (material.HasVaryingAlphaChannelValues)
            {
                // preprocess image to cut out background :: make it transparent
                // used for acrylic glass when moving camera position in rendering preview
                byte valueRange = material.TransparentBackgroundRemovalValueRange;

                BitmapData bitmapData1 = rotatedBitmap.LockBits(new Rectangle(0, 0, rotatedBitmap.Width, rotatedBitmap.Height), ImageLockMode.ReadWrite, rotatedBitmap.PixelFormat);

                int bytesPerPixel = Image.GetPixelFormatSize(rotatedBitmap.PixelFormat) / 8;
                int widthInBytes = bitmapData1.Width * bytesPerPixel;
                byte* ptrFirstPixel = (byte*)bitmapData1.Scan0;

                Parallel.For(0, rotatedBitmap.Height, y =>
                {
                    byte* currentLine = ptrFirstPixel + (y * bitmapData1.Stride);
                    for (int i = 0; i < widthInBytes; i = i + bytesPerPixel)
                    {
                        byte blue = currentLine[i];
                        byte green = currentLine[i + 1];
                        byte red = currentLine[i + 2];
                        byte alpha = currentLine[i + 3];

                        // change pixel data
                        if (red <= valueRange && green <= valueRange && blue <= valueRange && alpha <= valueRange)
                        {
                            currentLine[i] = 255;
                            currentLine[i + 1] = 255;
                            currentLine[i + 2] = 255;
                            currentLine[i + 3] = 255;
                        }
                    }
                });

                rotatedBitmap.UnlockBits(bitmapData1);
                rotatedBitmap.MakeTransparent(Color.White);
            }

           // assign new texture
            material.Texture.Destroy(SceneControl.Scene.OpenGL);

            material.ImageWidth = rotatedBitmap.Width;
            material.ImageHeight = rotatedBitmap.Height;

            var argbColors =
                new ImageDictionary(
                    rotatedBitmap.Width * rotatedBitmap.Height);

            if (!material.HasVaryingAlphaChannelValues)
            {
                BitmapData bitmapData1 = rotatedBitmap.LockBits(new Rectangle(0, 0, rotatedBitmap.Width, rotatedBitmap.Height), ImageLockMode.ReadWrite, rotatedBitmap.PixelFormat);

                int bytesPerPixel = Image.GetPixelFormatSize(rotatedBitmap.PixelFormat) / 8;
                int widthInBytes = bitmapData1.Width * bytesPerPixel;
                byte* ptrFirstPixel = (byte*)bitmapData1.Scan0;

                Parallel.For(0, rotatedBitmap.Height, y =>
                {
                    byte* currentLine = ptrFirstPixel + (y * bitmapData1.Stride);
                    for (int i = 0; i < widthInBytes; i = i + bytesPerPixel)
                    {
                        byte blue = currentLine[i];
                        byte green = currentLine[i + 1];
                        byte red = currentLine[i + 2];
                        byte alpha = currentLine[i + 3];
                        int index = y * (bitmapData1.Stride / bytesPerPixel) + (i / bytesPerPixel);

                        argbColors.AddOrUpdate(index, alpha, red, green, blue);
                    }
                });
                rotatedBitmap.UnlockBits(bitmapData1);
            }
            else
            {
                BitmapData bitmapData1 = rotatedBitmap.LockBits(new Rectangle(0, 0, rotatedBitmap.Width, rotatedBitmap.Height), ImageLockMode.ReadWrite, rotatedBitmap.PixelFormat);

                int bytesPerPixel = Image.GetPixelFormatSize(rotatedBitmap.PixelFormat) / 8;
                int widthInBytes = bitmapData1.Width * bytesPerPixel;
                byte* ptrFirstPixel = (byte*)bitmapData1.Scan0;

                Parallel.For(0, rotatedBitmap.Height, y =>
                {
                    byte* currentLine = ptrFirstPixel + (y * bitmapData1.Stride);
                    for (int i = 0; i < widthInBytes; i = i + bytesPerPixel)
                    {
                        byte blue = currentLine[i];
                        byte green = currentLine[i + 1];
                        byte red = currentLine[i + 2];
                        byte alpha = currentLine[i + 3];
                        int index = y * (bitmapData1.Stride / bytesPerPixel) + (i / bytesPerPixel);

                        argbColors.AddOrUpdate(index, alpha, red, green, blue);
                    }
                });
                rotatedBitmap.UnlockBits(bitmapData1);
            }

            material.Image = argbColors;
            // The material keeps its Texture object and re-creates it in place, so every material
            // sharing this instance through UpdateTextures draws the new image.
            material.Texture.Create(SceneControl.Scene.OpenGL, rotatedBitmap);
            rotatedBitmap.Dispose();

            stopwatch.Stop();
        }
        #endregion Texture Methods

        #region Mapping Methods
        /// <summary>
        /// Add texture mapping group
        /// </summary>
        /// <param name="groupElements">The group elements.</param>
        public void CreateTextureMappingGroup(List<PolygonContainer> groupElements)
        {
            // get all vertices from polygons and front and back to own lists
            List<Vertex> frontVertices = new List<Vertex>();
            List<Vertex> backVertices = new List<Vertex>();
            foreach (PolygonContainer polygonContainer in groupElements)
            {
                // Each container's last polygon is treated as the front face and its first as the
                // back; an empty Polygons list throws, and with a single polygon both refer to the
                // same one, so the back bounds written below win.
                PolygonExtension frontPolygon = (PolygonExtension)polygonContainer.Polygons.Last();
                PolygonExtension backPolygon = (PolygonExtension)polygonContainer.Polygons.First();

                foreach (var vertex in frontPolygon.Vertices)
                {
                    frontVertices.Add(vertex);
                }
                foreach (var vertex in backPolygon.Vertices)
                {
                    backVertices.Add(vertex);
                }
            }
            // find max/min vertice X,Z pairs
            Vertex frontMaxTextureVertex = VertexExtension.GetMaxVertexFromList(frontVertices);
            Vertex frontMinTextureVertex = VertexExtension.GetMinVertexFromList(frontVertices);
            Vertex backMaxTextureVertex = VertexExtension.GetMaxVertexFromList(backVertices);
            Vertex backMinTextureVertex = VertexExtension.GetMinVertexFromList(backVertices);

            // set min/max values to front and back polygons
            foreach (PolygonContainer polygonContainer in groupElements)
            {
                PolygonExtension frontPolygon = (PolygonExtension)polygonContainer.Polygons.Last();
                PolygonExtension backPolygon = (PolygonExtension)polygonContainer.Polygons.First();

                frontPolygon.MaterialExt.MaxTextureVertex = frontMaxTextureVertex;
                frontPolygon.MaterialExt.MinTextureVertex = frontMinTextureVertex;
                frontPolygon.MaterialExt.IsMemberOfTextureGroup = true;

                backPolygon.MaterialExt.MaxTextureVertex = backMaxTextureVertex;
                backPolygon.MaterialExt.MinTextureVertex = backMinTextureVertex;
                backPolygon.MaterialExt.IsMemberOfTextureGroup = true;
            }
        }

        /// <summary>
        /// Remove texture mapping group
        /// </summary>
        /// <param name="groupElements">The group elements.</param>
        public void RemoveTextureMappingGroup(List<PolygonContainer> groupElements)
        {
            foreach (PolygonContainer polygonContainer in groupElements)
            {
                PolygonExtension frontPolygon = (PolygonExtension)polygonContainer.Polygons.Last();
                PolygonExtension backPolygon = (PolygonExtension)polygonContainer.Polygons.First();

                // Zero vertices together with the cleared flag mark a polygon as outside any
                // texture group.
                frontPolygon.MaterialExt.MaxTextureVertex = new Vertex(0, 0, 0);
                frontPolygon.MaterialExt.MinTextureVertex = new Vertex(0, 0, 0);
                frontPolygon.MaterialExt.IsMemberOfTextureGroup = false;

                backPolygon.MaterialExt.MaxTextureVertex = new Vertex(0, 0, 0);
                backPolygon.MaterialExt.MinTextureVertex = new Vertex(0, 0, 0);
                backPolygon.MaterialExt.IsMemberOfTextureGroup = false;
            }
        }
        #endregion Mapping Methods

        #region Camera Methods
        /// <summary>
        /// Gets the current camera position within the scene.
        /// </summary>
        /// <returns></returns>
        private Vertex GetCurrentCameraPositionFromModelview()
        {
            Vertex position = new Vertex();

            // OpenGL returns the matrix as 16 values in column-major order.
            double[] m = new double[16];
            // Reads whatever modelview matrix is current on the context when called, so the result
            // depends on when in the draw cycle this runs.
            SceneControl.OpenGL.GetDouble(OpenGL.GL_MODELVIEW_MATRIX, m);

            // The camera position is -R^T * t, with R the upper 3x3 and t = (m[12], m[13], m[14])
            // of the column-major matrix; e.g. no rotation and t = (0, 0, -5) gives (0, 0, 5).
            position.X = (float)-(m[0] * m[12] + m[1] * m[13] + m[2] * m[14]);
            position.Y = (float)-(m[4] * m[12] + m[5] * m[13] + m[6] * m[14]);
            position.Z = (float)-(m[8] * m[12] + m[9] * m[13] + m[10] * m[14]);

            return position;
        }

        /// <summary>
        /// Gets the minimal scene vertex.
        /// </summary>
        /// <returns></returns>
        public Vertex GetMinimalSceneVertex()
        {
            // Only direct children named "rootContainer" count; nested containers are not
            // searched.
            foreach (var element in SceneControl.Scene.SceneContainer.Children)
            {
                if (element is BoundingContainer bc)
                {
                    var container = element as BoundingContainer;
                    if (container.Name == "rootContainer")
                    {
                        return container.MinimalVertex();
                    }
                }
            }
            // With no such container, e.g. an empty scene, a cube from -5 to 5 on each axis is
            // used.
            return new Vertex(-5, -5, -5);
        }

        /// <summary>
        /// Gets the maximal scene vertex.
        /// </summary>
        /// <returns></returns>
        public Vertex GetMaximalSceneVertex()
        {
            foreach (var element in SceneControl.Scene.SceneContainer.Children)
            {
                if (element is BoundingContainer bc)
                {
                    var container = element as BoundingContainer;
                    if (container.Name == "rootContainer")
                    {
                        return container.MaximalVertex();
                    }
                }
            }
            // Matches the fallback in GetMinimalSceneVertex, giving a default extent of 10 per
            // axis.
            return new Vertex(5, 5, 5);
        }
        /// <summary>
        /// Gets all scene lights.
        /// </summary>
        /// <returns></returns>
        private IEnumerable<Light> GetAllSceneLights()
        {
            var list = new List<Light>();

            // Traverse walks the whole tree, so lights nested in folders are included.
            foreach (var element in SceneControl.Scene.SceneContainer.Traverse())
            {
                if (element is Light light)
                {
                    list.Add(light);
                }
            }
            return list;
        }

        /// <summary>
        /// Updates the camera light position.
        /// </summary>
        public void UpdateCameraLightPosition()
        {
            // Either can be null before a scene or camera has been set up.
            if (CameraLight != null && SceneControl.Scene.CurrentCamera != null)
            {
                // update glow light to middle/center of the trackball
                CameraLight.Position = SceneControl.Scene.CurrentCamera.Position;
            }
        }

        /// <summary>
        /// Gets or sets the header panel.
        /// </summary>
        /// <value>
        /// The header panel.
        /// </value>
        public Panel PanelSideMenu { get; set; }

        /// <summary>
        /// Gets or sets the ortho camera.
        /// </summary>
        /// <value>
        /// The ortho camera.
        /// </value>
        public OrthographicCamera SceneOrthoCamera { get; set; }

        /// <summary>
        /// Gets or sets the texture path.
        /// </summary>
        /// <value>
        /// The texture path.
        /// </value>
        public string TexturePath { get; set; }

        /// <summary>
        /// Gets or sets the scene settings.
        /// </summary>
        /// <value>
        /// The scene settings.
        /// </value>
        public SceneSettings SceneSettings { get; set; }

        /// <summary>
        /// Gets or sets the scene camera OpenGL extension light.
        /// </summary>
        /// <value>
        /// The camera light.
        /// </value>
        public LightExtension CameraLight { get; set; }

        /// <summary>
        /// Indicates if debug message boxes should be shown for textures, etc.
        /// </summary>
        /// <value>
        /// The show debug message boxes.
        /// </value>
        public bool ShowDebugMessageBoxes { get; set; }

        /// <summary>
        /// Sets the hovered element.
        /// </summary>
        private Folder _hoveredElement;

        /// <summary>
        /// Sets the hovered element outline.
        /// </summary>
        private Folder _hitElementOutline;

        /// <summary>
        /// Gets or sets the folder which holds the outline of the hovered element.
        /// </summary>
        public Folder HoveredElement
        {
            // OnMouseMove draws no hover outline while this is null, so a host must assign a
            // folder to enable highlighting.
            get { return _hoveredElement; }
            set { _hoveredElement = value; }
        }

        /// <summary>
        /// Gets or sets the hit element outline.
        /// </summary>
        public Folder HitElementOutline
        {
            get { return _hitElementOutline; }
            set { _hitElementOutline = value; }
        }

        /// <summary>
        /// Gets or sets the collection of asset objects for mapping textures.
        /// </summary>
        public Dictionary<string, Asset> AssetDictionary
        {
            get { return _assetDictionary; }
            // The assigned dictionary becomes the cache that UpdateTextures reads and
            // AddNewTextureToDirectory fills.
            set { _assetDictionary = value; }
        }

        #endregion #region Camera Methods
        #endregion Private Properties and Methods

        #region Event Handlers

        /// <summary>
        /// Handles the Resize event of the SceneControlExtension control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void SceneControlExtension_Resize(object sender, EventArgs e)
        {
            // Rescales the ortho bounds from the unscaled values kept in _orthoCameraSettings, so
            // repeated resizes never compound.
            if (SceneControl.Scene.CurrentCamera is OrthographicCamera camera)
            {
                OrthographicCamera orthoCamera = (OrthographicCamera)SceneControl.Scene.CurrentCamera;

                double height = SceneControl.Size.Height;
                double width = SceneControl.Size.Width;

                // A zero height with non-zero width gives an aspect of 0 and infinite Left and
                // Right.
                if (width > height)
                {
                    // The longer side is widened by 1 / aspect so a world unit spans the same
                    // pixels both ways; e.g. 800x400 gives 0.5, and Left -2 / Right 2 become -4 /
                    // 4, i.e. 8 units over 800 pixels, matching 4 units over 400 when Top - Bottom
                    // is 4.
                    _orthoCameraSettings.AspectRatio = height / width;
                    orthoCamera.Left = _orthoCameraSettings.Left / _orthoCameraSettings.AspectRatio;
                    orthoCamera.Right = _orthoCameraSettings.Right / _orthoCameraSettings.AspectRatio;
                    orthoCamera.Top = _orthoCameraSettings.Top;
                    orthoCamera.Bottom = _orthoCameraSettings.Bottom;
                }
                else
                {
                    _orthoCameraSettings.AspectRatio = width / height;
                    orthoCamera.Left = _orthoCameraSettings.Left;
                    orthoCamera.Right = _orthoCameraSettings.Right;
                    orthoCamera.Top = _orthoCameraSettings.Top / _orthoCameraSettings.AspectRatio;
                    orthoCamera.Bottom = _orthoCameraSettings.Bottom / _orthoCameraSettings.AspectRatio;
                }
            }
        }
        #endregion Event Handler
    }
}
