using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Windows.Forms;
using Newtonsoft.Json;
using SceneControlExtension;
using SharpGL;

namespace PelvaTor
{
    /// <summary>
    /// Holds the viewer's settings in two places: the typed properties, most of which forward to
    /// the shared SceneSettings object, and the raw key/value map that mirrors config.json. Loading
    /// copies the map into the properties. Saving copies the properties back into the map and then
    /// writes the file.
    /// </summary>
    public class AppSettings
    {
        #region Attributes (4)

        private readonly string _applicationPath;
        /// <summary>
        /// Keys are the config.json names. Values are whatever Json.NET produced for each entry
        /// (string, long, double or bool), or strings when the built-in defaults are used.
        /// </summary>
        private Dictionary<string, object> _configFileValues = new Dictionary<string, object>();

        #endregion Attributes

        #region Properties (39)

        /// <summary>
        /// Gets or sets the scene settings.
        /// </summary>
        /// <value>The scene settings.</value>
        public SceneSettings SceneSettings
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the multi sampling.
        /// </summary>
        /// <value>The multi sampling.</value>
        public int MultiSampling
        {
            // Most properties store nothing themselves and forward to SceneSettings. SceneSettings
            // must therefore be assigned before any of them is touched.
            get { return SceneSettings.MultiSampling; }
            set { SceneSettings.MultiSampling = value; }
        }

        /// <summary>
        /// Gets or sets the multi sampling.
        /// </summary>
        /// <value>The multi sampling.</value>
        public int PreviewMultiSampling
        {
            get { return SceneSettings.PreviewMultiSampling; }
            set { SceneSettings.PreviewMultiSampling = value; }
        }

        /// <summary>
        /// Gets or sets the ray tracing image to save.
        /// </summary>
        /// <value>The ray tracing image.</value>
        public string RayTracingImage
        {
            get { return SceneSettings.RayTracingImage; }
            set { SceneSettings.RayTracingImage = value; }
        }

        /// <summary>
        /// Gets or sets the ray tracing image to save.
        /// </summary>
        /// <value>The ray tracing image folder.</value>
        public string RayTracingImageFolder
        {
            get { return SceneSettings.RayTracingImageFolder; }
            set { SceneSettings.RayTracingImageFolder = value; }
        }

        /// <summary>
        /// Gets or sets the ray tracing image to save.
        /// </summary>
        /// <value>The ray tracing image name.</value>
        public string RayTracingImageName { get; set; }

        /// <summary>
        /// Gets or sets the max recursion depth.
        /// </summary>
        /// <value>The max recursion depth.</value>
        public int MaxRecursionDepth
        {
            get { return SceneSettings.MaxRecursionDepth; }
            set { SceneSettings.MaxRecursionDepth = value; }
        }

        /// <summary>
        /// Gets or sets the global ambient light.
        /// </summary>
        /// <value>The global ambient light.</value>
        public float GlobalAmbientLight
        {
            get { return SceneSettings.GlobalAmbientLight; }
            set { SceneSettings.GlobalAmbientLight = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether this instance is using multi threading.
        /// </summary>
        /// <value><c>true</c> if this instance is using multi threading; otherwise, <c>false</c>.</value>
        public bool IsUsingMultiThreading
        {
            get { return SceneSettings.IsUsingMultiThreading; }
            set { SceneSettings.IsUsingMultiThreading = value; }
        }

        /// <summary>
        /// Gets or sets the image width.
        /// </summary>
        /// <value>The image width.</value>
        public int RayTracingImageWidth
        {
            get { return SceneSettings.RayTracingImageWidth; }
            set { SceneSettings.RayTracingImageWidth = value; }
        }

        /// <summary>
        /// Gets or sets the image height.
        /// </summary>
        /// <value>The image height.</value>
        public int RayTracingImageHeight
        {
            get { return SceneSettings.RayTracingImageHeight; }
            set { SceneSettings.RayTracingImageHeight = value; }
        }

        /// <summary>
        /// Gets or sets the image format to save.
        /// </summary>
        /// <value>The image format.</value>
        public ImageFormat RayTracingImageFormat
        {
            get { return SceneSettings.RayTracingImageFormat; }
            set { SceneSettings.RayTracingImageFormat = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether [ray tracing image to clipboard].
        /// </summary>
        /// <value><c>true</c> if [ray tracing image to clipboard]; otherwise, <c>false</c>.</value>
        public bool RayTracingImageToClipboard
        {
            get { return SceneSettings.RayTracingImageToClipboard; }
            set { SceneSettings.RayTracingImageToClipboard = value; }
        }

        /// <summary>
        /// Gets or sets the color of the back.
        /// </summary>
        /// <value>The color of the back.</value>
        public Color RayTracingBackColor
        {
            get { return SceneSettings.RayTracingBackColor; }
            set { SceneSettings.RayTracingBackColor = value; }
        }

        /// <summary>
        /// Gets or sets the color of the back.
        /// </summary>
        /// <value>The color of the back.</value>
        public Color OpenGLBackColor
        {
            get { return SceneSettings.OpenGLBackColor; }
            set { SceneSettings.OpenGLBackColor = value; }
        }

        /// <summary>
        /// Gets or sets the color of the back.
        /// </summary>
        /// <value>The color of the back.</value>
        public Color OpenGLLineColor
        {
            get { return SceneSettings.OpenGLLineColor; }
            set { SceneSettings.OpenGLLineColor = value; }
        }

        /// <summary>
        /// Gets or sets the alpha visibility.
        /// </summary>
        /// <value>The alpha visibility.</value>
        public int DefaultAlphaVisibilityValue
        {
            get { return SceneSettings.DefaultAlphaVisibilityValue; }
            set { SceneSettings.DefaultAlphaVisibilityValue = value; }
        }

        /// <summary>
        /// Gets or sets the scale factor value of the scene.
        /// </summary>
        /// <value>The scale factor value.</value>
        public int SceneScaleFactor
        {
            get { return SceneSettings.SceneScaleFactor; }
            set { SceneSettings.SceneScaleFactor = value; }
        }

        /// <summary>
        /// Gets or sets the vr camera distance.
        /// </summary>
        /// <value>The vr camera distance.</value>
        public int VRCameraDistance { get; set; }

        /// <summary>
        /// Gets or sets the curvature of the cardboard VR lense.
        /// </summary>
        /// <value>The vr lense curvature.</value>
        public float CardboardLenseCurvature { get; set; }

        /// <summary>
        /// Gets or sets the mouse camera rotation z axis exponent.
        /// </summary>
        /// <value>The mouse camera rotation z axis exponent.</value>
        public float MouseCameraRotationZaxisExponent
        {
            get { return SceneSettings.MouseCameraRotationZaxisExponent; }
            set { SceneSettings.MouseCameraRotationZaxisExponent = value; }
        }

        /// <summary>
        /// Gets or sets the mouse camera rotation X/Y axis exponent.
        /// </summary>
        /// <value>The mouse camera rotation X/Y axis exponent.</value>
        public float MouseCameraRotationXYaxisExponent
        {
            get { return SceneSettings.MouseCameraRotationXYaxisExponent; }
            set { SceneSettings.MouseCameraRotationXYaxisExponent = value; }
        }

        /// <summary>
        /// Gets or sets the mouse camera pan X/Y axis exponent.
        /// </summary>
        /// <value>The mouse camera pan X/Y axis exponent.</value>
        public float MouseCameraPanXYaxisExponent
        {
            get { return SceneSettings.MouseCameraPanXYaxisExponent; }
            set { SceneSettings.MouseCameraPanXYaxisExponent = value; }
        }

        /// <summary>
        ///Gets or sets the mouse camera pan Z axis exponent.
        /// </summary>
        /// <value>The mouse camera pan Z axis exponent.</value>
        public float MouseCameraPanZaxisExponent
        {
            get { return SceneSettings.MouseCameraPanZaxisExponent; }
            set { SceneSettings.MouseCameraPanZaxisExponent = value; }
        }

        /// <summary>
        /// Gets or sets the mouse camera wheel exponent.
        /// </summary>
        /// <value>The mouse camera wheel exponent.</value>
        public float MouseCameraWheelExponent
        {
            get { return SceneSettings.MouseCameraWheelExponent; }
            set { SceneSettings.MouseCameraWheelExponent = value; }
        }

        /// <summary>
        /// Gets or sets the user mode.
        /// </summary>
        /// <value>The user mode.</value>
        public string UserMode { get; set; }

        public bool TexturesShowGlassy { get; set; }

        /// <summary>
        /// Gets or sets the culture settings.
        /// </summary>
        /// <value>The culture settings.</value>
        public CultureInfo CurrentCulture { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether [use open GL view update timer].
        /// </summary>
        /// <value><c>true</c> if [use open GL view update timer]; otherwise, <c>false</c>.</value>
        public bool UseOpenGLViewUpdateTimer { get; set; }

        /// <summary>
        /// Gets or sets the type of the control render context.
        /// </summary>
        /// <value>The type of the control render context.</value>
        public RenderContextType ControlRenderContextType
        {
            get { return SceneSettings.ControlRenderContextType; }
            set { SceneSettings.ControlRenderContextType = value; }
        }

        /// <summary>
        /// Gets or sets the ambient intensity.
        /// </summary>
        /// <value>The ambient intensity.</value>
        public int AmbientIntensity
        {
            get { return SceneSettings.AmbientIntensity; }
            set { SceneSettings.AmbientIntensity = value; }
        }

        /// <summary>
        /// Gets or sets the settings open GL framework.
        /// </summary>
        /// <value>The settings open GL framework.</value>
        public SceneSettings SettingsOpenGLFramework
        {
            // Same object as SceneSettings. Assigning either one replaces the instance that all
            // forwarding properties use.
            get { return SceneSettings; }
            set { SceneSettings = value; }
        }

        /// <summary>
        /// Gets or sets if the mode is "Support"
        /// </summary>
        /// <value><c>true</c> if the mode is "Support"; otherwise, <c>false</c>.</value>
        public bool SupportMode { get; set; }

        /// <summary>
        /// Gets or sets if the mode is "Viewer"
        /// </summary>
        /// <value><c>true</c> if the mode is "Viewer"; otherwise, <c>false</c>.</value>
        public bool ViewerMode { get; set; }

        /// <summary>
        /// Contains true if the config could not be read and the App runs with default values
        /// </summary>
        /// <value><c>true</c> if the config is garbage and the App runs with default values; otherwise, <c>false</c>.</value>
        public bool UsingDefaultValues { get; set; }

        #endregion Properties
        #region Constructors (2)
        /// <summary>
        /// Initializes a new instance of the <see cref="AppSettings"/> class.
        /// </summary>
        public AppSettings()
        {
            // Must come first: InitFromConfigFile writes through the forwarding properties, which
            // need a SceneSettings instance.
            SettingsOpenGLFramework = new SceneSettings();
            _applicationPath = Application.StartupPath;

            // ViewerMode has not been assigned yet at this point, so the viewer-mode check inside
            // InitFromConfigFile sees false and the file is read.
            InitFromConfigFile();
            UseOpenGLViewUpdateTimer = false;

            // by default runs without viewer mode activated
            ViewerMode = false;
        }

        /// <summary>
        /// Initializes a new instance with the given scene settings and viewer mode.
        /// </summary>
        public AppSettings(SceneSettings sceneSettings, bool useViewerMode)
        {
            // The caller's instance is shared, so the loaded values below overwrite fields of that
            // caller's object.
            SettingsOpenGLFramework = sceneSettings;
            _applicationPath = Application.StartupPath;

            // ViewerMode is set from the argument before the config is read, so with
            // useViewerMode true the file is not touched here.
            ViewerMode = useViewerMode;
            InitFromConfigFile();
            UseOpenGLViewUpdateTimer = false;

            ViewerMode = useViewerMode;
        }
        #endregion Constructors

        #region Methods (7)

        /// <summary>
        /// Initializes from the config file.
        /// </summary>
        public void InitFromConfigFile()
        {
            UsingDefaultValues = false;
            // No System interaction with viewer mode, using the default values
            if (ViewerMode)
            {
                UsingDefaultValues = true;
            }
            // Read failures only set UsingDefaultValues. Parsing still goes ahead with whatever
            // the map holds, and the second try block decides whether the built-in defaults are
            // used.
            else try
            {
                // Check for config.json
                if (File.Exists(_applicationPath + "\\config.json"))
                {
                    string fileName = _applicationPath + "\\config.json";
                    // A file holding only "null" or nothing gives a null map. GetValueByKey
                    // tolerates that and returns empty strings.
                    _configFileValues = JsonConvert.DeserializeObject<Dictionary<string, object>>(File.ReadAllText(fileName)); ;
                }
                else
                {
                    // If no config found, create a new config.json
                    string fileName = _applicationPath + "\\config.json";
                    // The new file starts with the built-in defaults, which the parse below reads
                    // like any saved config.
                    _configFileValues = new Dictionary<string, object>();
                    InitDatabaseWithDefaults();
                    string json = JsonConvert.SerializeObject(_configFileValues, Formatting.Indented);
                    File.WriteAllText(fileName, json);
                }
            }
            catch (Exception ex)
            {
                UsingDefaultValues = true;
            }

            // Any missing or malformed key aborts the whole parse. A missing key yields "", which
            // Convert.ToInt16 rejects, so one bad entry discards the entire file in favour of the
            // defaults.
            for (int attempt = 0; attempt < 2; attempt++)
            {
            try
            {
                // Values must fit Int16 (-32768..32767). For example, a width of 40000 throws
                // OverflowException and triggers the defaults.
                MultiSampling = Convert.ToInt16(GetValueByKey("MultiSampling"));
                PreviewMultiSampling = Convert.ToInt16(GetValueByKey("PreviewMultiSampling"));

                // The explicit cast needs a JSON string. A numeric value throws
                // InvalidCastException. A missing key gives "" and falls to Png below.
                string imageFormat = ((string)GetValueByKey("RayTracingImageFormat")).ToLowerInvariant();
                switch (imageFormat)
                {
                    case "png":
                        RayTracingImageFormat = ImageFormat.Png;
                        break;
                    // Only "jpg" maps to Jpeg. "jpeg" is not matched and ends up as Png.
                    case "jpg":
                        RayTracingImageFormat = ImageFormat.Jpeg;
                        break;
                    case "bmp":
                        RayTracingImageFormat = ImageFormat.Bmp;
                        break;
                    default:
                        RayTracingImageFormat = ImageFormat.Png;
                        break;
                }

                dynamic imageFolder = GetValueByKey("RayTracingOutputFolder");
                // The folder is concatenated directly with the file name below and wherever an
                // image is rendered, so a configured folder gets a trailing path separator where
                // it has none. BaseDirectory already has one.
                if (imageFolder == "BaseDirectory" || imageFolder == string.Empty)
                {
                    imageFolder = AppDomain.CurrentDomain.BaseDirectory.ToString(System.Globalization.CultureInfo.InstalledUICulture);
                }
                else if (!imageFolder.EndsWith("\\") && !imageFolder.EndsWith(Path.DirectorySeparatorChar.ToString()))
                {
                    imageFolder = imageFolder + Path.DirectorySeparatorChar;
                }
                RayTracingImageName = GetValueByKey("RayTracingImageName");
                RayTracingImageFolder = imageFolder;
                // The extension is ImageFormat.ToString(). With the defaults and a BaseDirectory
                // of C:\App\, this gives "C:\App\MeinBild.Png".
                RayTracingImage = imageFolder + RayTracingImageName + "." + RayTracingImageFormat;
                RayTracingImageWidth = Convert.ToInt16(GetValueByKey("RayTracingImageWidth"));
                RayTracingImageHeight = Convert.ToInt16(GetValueByKey("RayTracingImageHeight"));
                // The exponents are float properties and are read as floats with the invariant
                // culture, matching how saving writes them.
                MouseCameraRotationZaxisExponent = Convert.ToSingle(GetValueByKey("MouseCameraRotationZaxisExponent"), CultureInfo.InvariantCulture);
                MouseCameraRotationXYaxisExponent = Convert.ToSingle(GetValueByKey("MouseCameraRotationXYaxisExponent"), CultureInfo.InvariantCulture);
                MouseCameraPanXYaxisExponent = Convert.ToSingle(GetValueByKey("MouseCameraPanXYaxisExponent"), CultureInfo.InvariantCulture);
                MouseCameraPanZaxisExponent = Convert.ToSingle(GetValueByKey("MouseCameraPanZaxisExponent"), CultureInfo.InvariantCulture);
                MouseCameraWheelExponent = Convert.ToSingle(GetValueByKey("MouseCameraWheelExponent"), CultureInfo.InvariantCulture);

                UserMode = GetValueByKey("UserMode");
                // Exact, case-sensitive match. Saving below normalises UserMode by substring
                // instead.
                SupportMode = (UserMode == "Support");

                dynamic languageCulture = GetValueByKey("Language");
                CurrentCulture = CultureInfo.CreateSpecificCulture(languageCulture);
                AmbientIntensity = Convert.ToInt16(GetValueByKey("AmbientIntensity"));
                object renderContextType = GetValueByKey("RenderContextType");

                // Constant patterns on an object: a non-string value never matches and falls
                // through to NativeWindow.
                switch (renderContextType)
                {
                    case "Hardware":
                        ControlRenderContextType = RenderContextType.NativeWindow;
                        break;

                    case "Software":
                        ControlRenderContextType = RenderContextType.DIBSection;
                        break;

                    case "FBO":
                        ControlRenderContextType = RenderContextType.FBO;
                        break;

                    default:
                        ControlRenderContextType = RenderContextType.NativeWindow;
                        break;
                }

                dynamic backColorText = GetValueByKey("OpenGLBackColor");
                // Accepts "#RRGGBB" as well as colour names. Saving writes names for known
                // colours, so white comes back as "White", and this call accepts that.
                OpenGLBackColor = ColorTranslator.FromHtml(backColorText);

                dynamic lineColorText = GetValueByKey("OpenGLLineColor");
                OpenGLLineColor = ColorTranslator.FromHtml(lineColorText);

                dynamic backColorText2 = GetValueByKey("RayTracingBackColor");
                RayTracingBackColor = ColorTranslator.FromHtml(backColorText2);

                VRCameraDistance = Convert.ToInt16(GetValueByKey("VRCameraDistance"));
                MaxRecursionDepth = Convert.ToInt16(GetValueByKey("MaxRecursionDepth"));
                // Parsing and saving both use the invariant culture.
                GlobalAmbientLight = (float)Convert.ToDouble(GetValueByKey("GlobalAmbientLight"), CultureInfo.InvariantCulture);
                IsUsingMultiThreading = Convert.ToBoolean(GetValueByKey("IsUsingMultiThreading"));
                RayTracingImageToClipboard = Convert.ToBoolean(GetValueByKey("RayTracingImageToClipboard"));
                DefaultAlphaVisibilityValue = Convert.ToInt16(GetValueByKey("DefaultAlphaVisibilityValue"));
                TexturesShowGlassy = Convert.ToBoolean(GetValueByKey("TexturesShowGlassy"));

                CardboardLenseCurvature = (float)Convert.ToDouble(GetValueByKey("CardboardLenseCurvature"), CultureInfo.InvariantCulture);
                break;
            }
            catch(Exception ex)
            {
                // Start from an empty map before refilling, because InitDatabaseWithDefaults uses
                // Add, which throws on keys that already exist.
                _configFileValues = new Dictionary<string, object>();
                // The map is refilled here and the loop parses it once more, so the properties
                // take the defaults.
                InitDatabaseWithDefaults();
                UsingDefaultValues = true;
            }
            }
        }

        /// <summary>
        /// Initializes the data with default values.
        /// </summary>
        private void InitDatabaseWithDefaults()
        {
            // Default values
            _configFileValues.Add("UserMode", "Viewer");
            // All defaults are strings, matching the invariant-culture strings that saving writes
            // back.
            _configFileValues.Add("Language", "de-DE");
            _configFileValues.Add("MouseCameraRotationZaxisExponent", "1000");
            _configFileValues.Add("MouseCameraRotationXYaxisExponent", "250");
            _configFileValues.Add("MouseCameraPanZaxisExponent", "1200");
            _configFileValues.Add("MouseCameraPanXYaxisExponent", "1200");
            _configFileValues.Add("MouseCameraWheelExponent", "1000");
            _configFileValues.Add("PreviewMultiSampling", "2");
            _configFileValues.Add("MultiSampling", "4");
            _configFileValues.Add("RayTracingImageFormat", "PNG");
            _configFileValues.Add("RayTracingOutputFolder", "BaseDirectory");
            _configFileValues.Add("RayTracingImageName", "MeinBild");
            _configFileValues.Add("RayTracingImageWidth", "480");
            _configFileValues.Add("RayTracingImageHeight", "320");
            _configFileValues.Add("RenderContextType", "Hardware");
            _configFileValues.Add("RayTracingBackColor", "#FFFFFF");
            _configFileValues.Add("OpenGLBackColor", "#000000");
            _configFileValues.Add("OpenGLLineColor", "#FFFFFF");
            _configFileValues.Add("VRCameraDistance", "200");
            _configFileValues.Add("MaxRecursionDepth", "2");
            _configFileValues.Add("GlobalAmbientLight", "0.55");
            _configFileValues.Add("IsUsingMultiThreading", "true");
            _configFileValues.Add("RayTracingImageToClipboard", "false");
            _configFileValues.Add("DefaultAlphaVisibilityValue", "255");
            _configFileValues.Add("TexturesShowGlassy", "false");
            _configFileValues.Add("AmbientIntensity", "55");
            _configFileValues.Add("CardboardLenseCurvature", "3");
        }

        /// <summary>
        /// Returns dynamic so that callers can pass the result straight to Convert, CultureInfo or
        /// ColorTranslator, with the conversion resolved at run time.
        /// </summary>
        public dynamic GetValueByKey(string key)
        {
            string value = string.Empty;

            if (_configFileValues != null)
            {
                if (_configFileValues.ContainsKey(key))
                {
                    return _configFileValues[key];
                }
            }

            // A missing key or a null map gives an empty string rather than null. That makes
            // numeric conversions throw and the format switch fall to its default.
            return value;
        }

        /// <summary>
        /// Updates the app settings in the configFileValues and writes a new config.json.
        /// </summary>
        public void UpdateAppSettingsInDatabase()
        {
            // viewer mode runs without saving settings
            if (ViewerMode)
            {
                return;
            }

            // do not save the default values
            if (UsingDefaultValues)
            {
                // Prevents the built-in defaults from overwriting a config.json that failed to
                // parse, which the user may still repair.
                return;
            }

            // Save old configuration (if something went wrong during updating)
            string fileName = _applicationPath + "\\config.json";

            // The backup holds the map as last loaded or saved, written before any key is changed.
            // DatabaseRestorePreviousVersion relies on that.
            string json = JsonConvert.SerializeObject(_configFileValues, Formatting.Indented);
            File.WriteAllText(fileName + "_backup", json);

            // UpdateSettingsValueByKey never adds keys, so a setting absent from the map is not
            // written, whatever its property holds.
            UpdateSettingsValueByKey("MultiSampling", Convert.ToString(MultiSampling, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("Language", CurrentCulture.Name);

            UpdateSettingsValueByKey("PreviewMultiSampling", Convert.ToString(PreviewMultiSampling, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("RayTracingImageWidth", Convert.ToString(RayTracingImageWidth, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("RayTracingImageHeight", Convert.ToString(RayTracingImageHeight, CultureInfo.InvariantCulture));

            UpdateSettingsValueByKey("MouseCameraRotationZaxisExponent", Convert.ToString(MouseCameraRotationZaxisExponent, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("MouseCameraRotationXYaxisExponent", Convert.ToString(MouseCameraRotationXYaxisExponent, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("MouseCameraPanXYaxisExponent", Convert.ToString(MouseCameraPanXYaxisExponent, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("MouseCameraPanZaxisExponent", Convert.ToString(MouseCameraPanZaxisExponent, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("MouseCameraWheelExponent", Convert.ToString(MouseCameraWheelExponent, CultureInfo.InvariantCulture));

            // Order matters: a value containing both "Normal" and "Admin" saves as "Normal". A
            // null UserMode throws here, after the backup has already been written.
            if (UserMode.Contains("Normal"))
            {
                UpdateSettingsValueByKey("UserMode", "Normal");
            }
            else if (UserMode.Contains("Support"))
            {
                UpdateSettingsValueByKey("UserMode", "Support");
            }
            else if (UserMode.Contains("Admin"))
            {
                UpdateSettingsValueByKey("UserMode", "Admin");
            }
            else
            {
                UpdateSettingsValueByKey("UserMode", "Normal");
            }

            // Written only if the map already contains this key. AmbientIntensity is also saved
            // under its own key further down.
            UpdateSettingsValueByKey("AmbientLightIntensity", Convert.ToString(AmbientIntensity, CultureInfo.InvariantCulture));

            switch (ControlRenderContextType)
            {
                case RenderContextType.DIBSection:
                    UpdateSettingsValueByKey("RenderContextType", "Software");
                    break;
                case RenderContextType.FBO:
                    UpdateSettingsValueByKey("RenderContextType", "FBO");
                    break;
                case RenderContextType.NativeWindow:
                    UpdateSettingsValueByKey("RenderContextType", "Hardware");
                    break;
                default:
                    UpdateSettingsValueByKey("RenderContextType", "Hardware");
                    break;
            }

            UpdateSettingsValueByKey("RayTracingImageName", RayTracingImageName);
            UpdateSettingsValueByKey("RayTracingOutputFolder", RayTracingImageFolder);
            // For known colours ToHtml returns a name rather than hex, for example "White" instead
            // of "#FFFFFF".
            UpdateSettingsValueByKey("RayTracingBackColor", ColorTranslator.ToHtml(RayTracingBackColor));
            UpdateSettingsValueByKey("OpenGLBackColor", ColorTranslator.ToHtml(OpenGLBackColor));
            UpdateSettingsValueByKey("OpenGLLineColor", ColorTranslator.ToHtml(OpenGLLineColor));

            UpdateSettingsValueByKey("VRCameraDistance", Convert.ToString(VRCameraDistance, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("MaxRecursionDepth", Convert.ToString(MaxRecursionDepth, CultureInfo.InvariantCulture));
            // Invariant culture, so the decimal point is always ".". For example, 0.55 is written
            // as "0.55".
            UpdateSettingsValueByKey("GlobalAmbientLight", Convert.ToString(GlobalAmbientLight, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("IsUsingMultiThreading", Convert.ToString(IsUsingMultiThreading, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("RayTracingImageToClipboard", Convert.ToString(RayTracingImageToClipboard, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("DefaultAlphaVisibilityValue", Convert.ToString(DefaultAlphaVisibilityValue, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("TexturesShowGlassy", Convert.ToString(TexturesShowGlassy, CultureInfo.InvariantCulture));
            UpdateSettingsValueByKey("AmbientIntensity", Convert.ToString(AmbientIntensity, CultureInfo.InvariantCulture));

            UpdateSettingsValueByKey("CardboardLenseCurvature", Convert.ToString(CardboardLenseCurvature, CultureInfo.InvariantCulture));

            // The file is rewritten in full from the map, so JSON types change to strings for
            // every updated key.
            string jsonNew = JsonConvert.SerializeObject(_configFileValues, Formatting.Indented);
            File.WriteAllText(fileName, jsonNew);
        }

        /// <summary>
        /// Updates the SettingsValue By Key.
        /// </summary>
        public void UpdateSettingsValueByKey(string key, string value)
        {
            // Existing keys only. Unknown keys are silently ignored, which keeps the file's key
            // set unchanged.
            if (_configFileValues != null)
            {
                if (_configFileValues.ContainsKey(key))
                {
                    _configFileValues[key] = value;

                }
            }
        }

        /// <summary>
        /// Swaps config.json_backup in as config.json and reloads it. File.Replace moves the
        /// backup, so a second restore fails until another save recreates it.
        /// </summary>
        public void DatabaseRestorePreviousVersion()
        {
            string sourceFileName = _applicationPath + "\\config.json_backup";

            string fileName = _applicationPath + "\\config.json";
            // Both config.json and the backup must exist, or File.Replace throws. The displaced
            // config goes to "tmp.json", a relative path resolved against the current working
            // directory rather than the application folder.
            File.Replace(sourceFileName, fileName, "tmp.json");

            // Reloads from the restored file, so the properties and the map agree again, or the
            // defaults apply if that file does not parse.
            InitFromConfigFile();
        }

        #endregion Methods
    }
}
