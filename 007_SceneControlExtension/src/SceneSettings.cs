/*
 * Holds the scene's rendering, ray-tracing output, text overlay, camera offset and mouse
 * sensitivity settings as mutable properties, with defaults assigned in the constructor. Only
 * OpenGLLineColor has a side effect: setting it also writes the color into the shared static
 * CoreExtension.CoreExtension.Constants.LineColor, so that change reaches beyond this instance.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using SharpGL;

namespace SceneControlExtension
{
    public class SceneSettings
    {
        public int MultiSampling { get; set; }
        public int PreviewMultiSampling { get; set; }
        public string RayTracingImage { get; set; }
        public string RayTracingImageFolder { get; set; }

        public int MaxRecursionDepth { get; set; }
        public float GlobalAmbientLight { get; set; }
        public bool IsUsingMultiThreading { get; set; }
        public int RayTracingImageWidth { get; set; }
        public int RayTracingImageHeight { get; set; }
        public ImageFormat RayTracingImageFormat { get; set; }
        public bool RayTracingImageToClipboard { get; set; }
        public int AmbientIntensity { get; set; }
        public Color RayTracingBackColor { get; set; }
        public float OrthoCameraOffset { get; set; }
        public float LookAtCameraDistanceOffset { get; set; }
        public float LookAtCameraHeightOffset { get; set; }
        public int DefaultAlphaVisibilityValue { get; set; }
        public int SceneScaleFactor { get; set; }
        public string TextOnImage { get; set; }
        public Brush TextOnImageColor { get; set; }
        public Point TextOnImageOffset { get; set; }
        public Font TextOnImageFont { get; set; }

        public float MouseCameraRotationZaxisExponent { get; set; }
        public float MouseCameraRotationXYaxisExponent { get; set; }
        public float MouseCameraPanXYaxisExponent { get; set; }
        public float MouseCameraPanZaxisExponent { get; set; }
        public float MouseCameraWheelExponent { get; set; }
        public RenderContextType ControlRenderContextType { get; set; }
        public Color OpenGLBackColor { get; set; }
        /// <summary>
        /// Backing field for OpenGLLineColor; the getter reads only this field, not the shared
        /// constant.
        /// </summary>
        private Color _openGLLineColor;
        public Color OpenGLLineColor
        {
            get => _openGLLineColor;
            // Stores the value locally and then copies it to the shared static constant, so the
            // last SceneSettings instance to set this property decides the global line color.
            set
            {
                _openGLLineColor = value;
                CoreExtension.CoreExtension.Constants.LineColor = value;
            }
            
        }
        /// <summary>
        /// OpenGLLineColor is not assigned here, so constructing an instance leaves the shared
        /// LineColor constant untouched until a caller sets the property.
        /// </summary>
        public SceneSettings()
        {
            OrthoCameraOffset = 5;
            LookAtCameraDistanceOffset = 3.0f;
            LookAtCameraHeightOffset = 1.50f;
            MultiSampling = 8;
            PreviewMultiSampling = 2;
            RayTracingImageFormat = ImageFormat.Png;
            RayTracingImageFolder = AppDomain.CurrentDomain.BaseDirectory;
            // The path is built once from the format's ToString, which gives "Png" for
            // ImageFormat.Png, producing "<base directory>output.Png"; later changes to
            // RayTracingImageFormat or RayTracingImageFolder do not update it.
            RayTracingImage = AppDomain.CurrentDomain.BaseDirectory + @"output." + RayTracingImageFormat.ToString();
            RayTracingBackColor = Color.White;
            RayTracingImageWidth = 480;
            RayTracingImageHeight = 320;
            RayTracingImageToClipboard = false;
            MaxRecursionDepth = 2;
            GlobalAmbientLight = 0.45f;
            IsUsingMultiThreading = true;
            // 255 is the highest 8-bit alpha value, meaning fully opaque.
            DefaultAlphaVisibilityValue = 255;
            TextOnImage = string.Empty;
            // The brush and font are new GDI+ objects created for each instance and not shared
            // between instances.
            TextOnImageColor = new SolidBrush(Color.WhiteSmoke);
            TextOnImageFont = new Font(@"Segoe UI Light", 20, FontStyle.Bold);
            TextOnImageOffset = new Point(20, 20);

            MouseCameraRotationZaxisExponent = 1000f;
            MouseCameraRotationXYaxisExponent = 250f;
            MouseCameraPanXYaxisExponent = 400f;
            MouseCameraPanZaxisExponent = 1000f;
            MouseCameraWheelExponent = 1000f;

            ControlRenderContextType = RenderContextType.NativeWindow;
            OpenGLBackColor = Color.Black;
            
        }
    }
}
