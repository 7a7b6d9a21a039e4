using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Management;
using System.Security.Principal;
using System.Threading;
using System.Windows.Forms;
using CoreExtension;
using CoreExtension.CoreExtension;
using CoreExtension.HelpersExtension;
using static CoreExtension.ImageFilter.Anaglyph;
using CoreExtension.PrimitivesExtension;
using Microsoft.Win32;
using MultiLang;
using NLog;
using SceneControlExtension;
using SharpGL;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Assets;
using SharpGL.SceneGraph.Core;
using SharpGL.SceneGraph.Effects;
using SharpGL.SceneGraph.Lighting;
using SharpGL.SceneGraph.Primitives;
using SharpGL.SceneGraph.Shaders;
using PelvaTor.Forms;
using Application = System.Windows.Forms.Application;
using Color = System.Drawing.Color;
using Control = System.Windows.Forms.Control;
using Cursor = System.Windows.Forms.Cursor;
using Texture = SharpGL.SceneGraph.Assets.Texture;

namespace PelvaTor
{
    public partial class PelvaTor : Form
    {
        /// <summary>
        /// The AppSettings.
        /// </summary>
        public AppSettings AppSettings { get; private set; } 

        /// <summary>
        /// If true the main application window ist not opened!
        /// </summary>
        public bool UseViewerMode { get; set; }

        // --------------------------------

        // logger for logging application tasks
        private readonly Logger _logger = LogManager.GetCurrentClassLogger();

        /// <summary>
        /// Dictionary with all used texture groups (with associated geometrical containers)
        /// to improve rendering performace with a lot of textured elements.
        /// </summary>
        public Dictionary<string, List<PolygonContainer>> TextureGroups =
            new Dictionary<string, List<PolygonContainer>>();

        /// <summary>
        /// ConcurrentQueue for detecting changed scene elements while running rendering
        /// threads.
        /// </summary>
        public ConcurrentQueue<SceneElement> ChangedSceneElements = new ConcurrentQueue<SceneElement>();

        //---------------------------------------------------------------------

        // current info message
        private string _currentFooterMessage = "";
        // display for how long a message should be shown
        private readonly TimeSpan _showInfoMessage = new TimeSpan(0, 0, 0, 0, 1500);
        // time stamp for info message handling
        private DateTime _showInfoMessageTimestamp = DateTime.Now;

        // file che watcher for detecting changes on current file
        private readonly string _observedFile = "";
        // file access wait time
        private int _fileUnlockWaitTime = 10;
        // prevent file change check on first run
        private bool _observerFirstRun = true;

        //----------------------------------------------------------------------------

        // the current progress window text
        private string _progressWindowText = "";

        //---------------------------------------------------------------------

        /// <summary>
        /// Bank of scene elements loaded via obj file (which is not supported natively by openGl Windows Forms control!).
        /// </summary>
        private readonly BoundingContainer _objRootContainer =
            new BoundingContainer("ObjRootContainer", BoundingContainerLevel.WholeSceneElements);

        // benchmarking stopwatch
        private readonly Stopwatch _benchmarkStopwatch = new Stopwatch();
        // current test setup stopwatch
        private Stopwatch _currentBenchmarkStepStopwatch = new Stopwatch();
        // list of benchmarking results
        private readonly List<string> _benchmarkResults = new List<string>();

        //---------------------------------------------------
        //  VIEWER SETTINGS
        //---------------------------------------------------
        private AnaglyphType _anaglyphType = AnaglyphType.Cardboard;
        private string _companyLogoPath = string.Empty;
        private string _currentValidFilename = "";

        //---------------------------------------------------

        // hit marking for ray-tracing mouse hit
        private readonly TimeSpan _hitTestInterval = new TimeSpan(0, 0, 0, 0, 100);
        // mouse move time stamp for outline hit detection
        private DateTime _lastMouseMove = DateTime.Now;

        // currently selected texture path
        private string _currentSelectedTextureGalleryPath = "";

        // default texture path
        private string _defaultTexturePath = "";

        /// <summary>
        /// PelvaTor main application window.
        /// </summary>
        /// <param name="viewerMode"></param>
        public PelvaTor(bool viewerMode)
        {
            // This is set first because nearly every later constructor step branches on it.
            UseViewerMode = viewerMode;

            // init main logger
            if (!UseViewerMode)
                _logger.Info("PelvaTor.cs | PelvaTor() logs are created");

            // set AppStatusInWindowsRegistry
            if (!UseViewerMode)
                _logger.Debug("Set AppStatus(1) to registry");
            // The app status goes to "1" when construction starts and "2" once it is done. In
            // viewer mode the constructor never writes it, but PelvaTor_FormClosed writes "0" in
            // either mode.
            if (!UseViewerMode)
                UpdateAppStatusWindowsRegistry("1");


            // set language
            if (!UseViewerMode)
                _logger.Debug("Get LastPath (InstallationPath) from registry");
            try
            {
                if (!UseViewerMode)
                {
                    // update UI components to chosen language
                    var windowsLanguage = GetAppLanguageByUsingWindowsRegistry();
                    // CreateSpecificCulture turns a neutral name into a specific culture, e.g.
                    // "de" into "de-DE". Setting DefaultThreadCurrentCulture also applies the
                    // culture to threads started later, such as rendering threads.
                    _currentCulture = CultureInfo.CreateSpecificCulture(windowsLanguage);
                    Thread.CurrentThread.CurrentUICulture = _currentCulture;
                    CultureInfo.DefaultThreadCurrentCulture = _currentCulture;
                }
                else
                {
                    // In viewer mode the registry language is ignored. The thread's formatting
                    // culture becomes the UI culture as well.
                    _currentCulture = Thread.CurrentThread.CurrentCulture;
                    Thread.CurrentThread.CurrentUICulture = _currentCulture;
                    CultureInfo.DefaultThreadCurrentCulture = _currentCulture;
                }
            }
            catch (Exception exc)
            {
                // The fallback changes only this thread's UI culture. _currentCulture and
                // DefaultThreadCurrentCulture are left as they were when the exception was thrown.
                Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("en-US");
                _logger.Debug(exc, "Language cannot be set - sets default");
            }

            // init database
            if (!UseViewerMode)
                _logger.Info("Init SceneSettings from database");
            // This must run after the culture block, because it reads _currentCulture. It must
            // also run before InitializeComponent and InitOpenGLView, which depend on AppSettings.
            InitSceneSettingsFromDatabase();

            // init UI components
            if (!UseViewerMode)
                _logger.Info("Init UI Components");
            InitializeComponent();
            // backward compatibility for old layout
            Width = Width + panel3DContent.Location.X;
            Height = Height + panel3DContent.Location.Y;

            // init openGL Framework
            if (!UseViewerMode)
                _logger.Info("Init OpenGL SceneControl");
            // This needs panel3DContent, so it has to follow InitializeComponent.
            // InitUserInterfaceSettings, InitEventhandler and InitSceneElement all use the control
            // it creates, so they must come later.
            InitOpenGLView();

            // CastShadow of UI SettingsFormClass present in AppSettings
            if (!UseViewerMode)
                _logger.Info("SceneSettings = AppSettings.SettingsOpenGLFramework");
            SceneControlExtension.SceneSettings = AppSettings.SettingsOpenGLFramework;

            // compose .obj and .3ds code through MEF
            if (!UseViewerMode)
                _logger.Info("Init CoreHelper.ComposeIFileFormats");
            CoreHelper.ComposeIFileFormats();

            // init UI element state
            if (!UseViewerMode)
                _logger.Info("Init User Interface Settings");
            InitUserInterfaceSettings();

            // init EventHandler
            if (!UseViewerMode)
                _logger.Info("Init EventHandler");
            InitEventhandler();

            // set footer initial
            InvisibleFooterPanel();

            // init scene elements
            if (!UseViewerMode)
                _logger.Info("Init SceneElements");
            InitSceneElement();

            // init automatic OpenGL control update timer
            if (AppSettings.UseOpenGLViewUpdateTimer)
                timerUpdateOpenGLControl.Enabled = true;

            // init benchmarking elements
            if (!UseViewerMode)
                InitBenchmarking();

            // update AppStatusInWindowsRegistry
            if (!UseViewerMode)
                _logger.Info("Update AppStatus in registry");
            if (!UseViewerMode)
                UpdateAppStatusWindowsRegistry("2");

            // end main constructor method
            if (!UseViewerMode)
                _logger.Info("Main Constructor done ...");
        }

        /// <summary>
        ///     Init OpenGL controls and adds the controls to the current GroupBox.
        /// </summary>
        private void InitOpenGLView()
        {
            // The outline folders start as null here. InitSceneElement assigns them later, and
            // anything using HitElementOutline or HoveredElement before then sees null.
            SceneControlExtension = new SceneControlExtension.SceneControlExtension(AppSettings.SceneSettings)
            {
                //
                // sceneControl
                //
                BackColor = Color.Transparent,
                CameraLight = null,
                HitElementOutline = null,
                HoveredElement = null,
                IsRenderingToFile = false,
                MouseMovedCamera = false,
                Name = "SceneControlExtension",
                PanelSideMenu = null,
                SceneOrthoCamera = null,
                SceneRenderingIsRunning = false,
                ShowDebugMessageBoxes = false,
                TexturePath = null,
                Dock = DockStyle.Fill
            };

            // ApplyResources reads the form's resources for the current UI culture. The culture
            // block at the top of the constructor therefore has to run before this.
            var resources = new ComponentResourceManager(typeof(PelvaTor));
            resources.ApplyResources(SceneControlExtension, "SceneControlExtension");

            //
            // Add sceneControl to panel
            //
            panel3DContent.Controls.Add(SceneControlExtension);
            SceneControlExtension.Width = panel3DContent.Width;
            SceneControlExtension.Height = panel3DContent.Height;
        }

        /// <summary>
        /// All basic scene elements are initialized (e.g. hit outlines).
        /// </summary>
        private void InitSceneElement()
        {
            // Unlike the constructor messages, this log line is also written in viewer mode.
            _logger.Info("Initialize basic scene elements (e.g. hit outlines");

            // init basic scene elements

            // hit detection drawing (lines between selected scene element points on left mouse click)
            SceneControlExtension.HitElementOutline = new Folder { IsEnabled = true, Name = "HitOutlines" };

            // hovered scene element to make snapping on another scene element
            SceneControlExtension.HoveredElement = new Folder { IsEnabled = true, Name = "HoveredOutlines" };

            // fix for outline coloring from folder tree to child elements
            _outlineColoringFix = new Folder { IsEnabled = true, Name = "OutlineColoringFix" };

            // active lightsource outline folder
            _activeLightSourceOutline = new Folder { IsEnabled = true, Name = "ActiceLightSourceOutline" };

            // folder for all lightsource outlines associated to parents
            _lightSourcesOutlines = new Folder { IsEnabled = true, Name = "LightSourcseOutlines" };

            // add basic scene elements
            SceneControlExtension.SceneControl.Scene.SceneContainer.AddChild(SceneControlExtension.HitElementOutline);
            SceneControlExtension.SceneControl.Scene.SceneContainer.AddChild(SceneControlExtension.HoveredElement);
            SceneControlExtension.SceneControl.Scene.SceneContainer.AddChild(_outlineColoringFix);
            SceneControlExtension.SceneControl.Scene.SceneContainer.AddChild(_activeLightSourceOutline);
            SceneControlExtension.SceneControl.Scene.SceneContainer.AddChild(_lightSourcesOutlines);
        }

        /// <summary>
        /// Set current UI element state.
        /// </summary>
        private void InitUserInterfaceSettings()
        {
            // Any tab shown by this check is hidden again near the end of this method.
            // AppSettingsFormOnClosed repeats the same user-mode check and shows the tab only
            // there.
            if (AppSettings.UserMode.Contains("Support") || AppSettings.UserMode.Contains("Admin"))
                ribbonTabItemSupport.Visible = true;

            // if viewer mode, show only necessary UI elements and disable other
            if (UseViewerMode)
            {
                ribbonTabItemScene.Visible = false;
                ribbonTabItemTexture.Visible = false;
                ribbonTabItemCamera.Visible = false;
                ribbonTabItemLighting.Visible = false;
                ribbonTabItemOutput.Visible = false;
                buttonSettings.Visible = false;
                buttonQuickPreview.Visible = false;
                buttonItemCreateReport.Visible = false;

                // display viewer tab bar
                ribbonTabItemViewer.Visible = true;

                // set combobox height (because of icon size)
                comboBoxViewerCameras.ItemHeight = 44;

                // set viewer tab item active
                Ribbon.SelectedRibbonTabItem = ribbonTabItemViewer;

                // if logo file exists -> display image
                if (File.Exists("logo.png"))
                    pictureBoxCompanyLogo.Image = Image.FromFile("logo.png");
                else if (File.Exists("logo.jpg"))
                    pictureBoxCompanyLogo.Image = Image.FromFile("logo.jpg");
                else if (File.Exists("logo.bmp"))
                    pictureBoxCompanyLogo.Image = Image.FromFile("logo.bmp");
                else if (File.Exists("logo.gif"))
                    pictureBoxCompanyLogo.Image = Image.FromFile("logo.gif");
            }
            else
            {
                ribbonTabItemViewer.Visible = false;

                // set interior editing as default view
                ribbonTabInterior.Visible = true;
                Ribbon.SelectedRibbonTabItem = ribbonTabItemScene;

                // set all element on the viewer not visible
                buttonShowHelpAndInfo.Visible = false;
                pictureBoxCompanyLogo.Visible = false;
            }


            //
            // set global lighting initial
            //
            sliderAmbientLightIntensity.Value = (int) (AppSettings.GlobalAmbientLight * 100);
            // The value above is the global ambient factor scaled to percent and truncated, e.g.
            // 0.357 becomes 35. The slider value is replaced by AmbientIntensity further down,
            // while this text is not refreshed.
            sliderAmbientLightIntensity.Text =
                sliderAmbientLightIntensity.Value.ToString(AppSettings.CurrentCulture);
            // Gouraud shading is switched on here even though the button is hidden further down,
            // so the mode applies with no visible toggle.
            buttonItemSetModeShaded.Checked = true;
            SceneControlExtension.SetModeGouraudShading();

            // set combobox height
            comboBoxCameras.ItemHeight = 38;
            comboBoxLights.ItemHeight = 38;
            // This overrides the 44 set in the viewer branch, so viewer cameras end up with a 38
            // px item height in both modes.
            comboBoxViewerCameras.ItemHeight = 38;

            // set comboBox height (because of hardcoded design!)
            comboBoxTextureCategories.ItemHeight = 18;
            comboBoxMultisampleValue.ItemHeight = 18;
            comboBoxRenderResolution.ItemHeight = 18;
            comboBoxSceneForPresets.ItemHeight = 18;
            comboBoxSceneElements.ItemHeight = 18;


            // set OpenGl header and footer not displayed
            SceneControlExtension.SetHeaderVisibility(false);
            SceneControlExtension.SetFooterVisibility(false);

            //
            // Set output settings
            //
            var filenames = AppSettings.RayTracingImage.Split('\\').Last().Split('.');
            // Only the part before the first dot of the last path segment is kept. For example,
            // "C:\out\scene.final.png" gives "scene". A later step replaces this text with
            // RayTracingImageName.
            textBoxFilename.Text = filenames.First();

            // set multisample value
            switch (AppSettings.MultiSampling)
            {
                // The combo items stand for 1, 2, 4, 8 and 16 samples at indices 0 to 4. Any other
                // value, e.g. 0 or 3, shows index 0. The resolution chain below maps the eight
                // listed sizes to indices 1 to 8, and any other pair, e.g. 1024 x 768, to index 0.
                case 1:
                    comboBoxMultisampleValue.SelectedIndex = 0;
                    break;
                case 2:
                    comboBoxMultisampleValue.SelectedIndex = 1;
                    break;
                case 4:
                    comboBoxMultisampleValue.SelectedIndex = 2;
                    break;
                case 8:
                    comboBoxMultisampleValue.SelectedIndex = 3;
                    break;
                case 16:
                    comboBoxMultisampleValue.SelectedIndex = 4;
                    break;
                default:
                    comboBoxMultisampleValue.SelectedIndex = 0;
                    break;
            }

            // set render resolution value
            if (AppSettings.RayTracingImageWidth == 800 && AppSettings.RayTracingImageHeight == 640)
                comboBoxRenderResolution.SelectedIndex = 1;
            else if (AppSettings.RayTracingImageWidth == 800 && AppSettings.RayTracingImageHeight == 450)
                comboBoxRenderResolution.SelectedIndex = 2;

            else if (AppSettings.RayTracingImageWidth == 1280 && AppSettings.RayTracingImageHeight == 1024)
                comboBoxRenderResolution.SelectedIndex = 3;
            else if (AppSettings.RayTracingImageWidth == 1280 && AppSettings.RayTracingImageHeight == 720)
                comboBoxRenderResolution.SelectedIndex = 4;

            else if (AppSettings.RayTracingImageWidth == 1920 && AppSettings.RayTracingImageHeight == 1440)
                comboBoxRenderResolution.SelectedIndex = 5;
            else if (AppSettings.RayTracingImageWidth == 1920 && AppSettings.RayTracingImageHeight == 1080)
                comboBoxRenderResolution.SelectedIndex = 6;

            else if (AppSettings.RayTracingImageWidth == 3840 && AppSettings.RayTracingImageHeight == 2880)
                comboBoxRenderResolution.SelectedIndex = 7;
            else if (AppSettings.RayTracingImageWidth == 3840 && AppSettings.RayTracingImageHeight == 2160)
                comboBoxRenderResolution.SelectedIndex = 8;
            else
            {
                // Index 0 may be selected already, which raises no change event, so the sizes it
                // stands for are set here.
                comboBoxRenderResolution.SelectedIndex = 0;
                SwitchScreenFormat();
            }

            // update global ambient intensity slider
            sliderAmbientLightIntensity.Value = AppSettings.AmbientIntensity;

            //
            // update UI language for special language issues
            //
            switch (AppSettings.CurrentCulture.Name)
            {
                // These are fixed pixel tweaks per culture; cultures not listed, including es-ES,
                // keep the designer sizes.
                case "de-DE":
                    labelTextureGroup.PaddingRight = 35;
                    labelTextureTransparency.PaddingRight = 12;
                    buttonItemNewTextureGroup.FixedSize = new Size(35, 24);
                    if (!itemContainerOutputSettingsNameOnImage.Visible)
                        itemContainerOutputImageSettings2.ItemSpacing = 7;
                    break;
                case "en-US":
                    if (!itemContainerOutputSettingsNameOnImage.Visible)
                        itemContainerOutputImageSettings2.ItemSpacing = 7;
                    // The width is reduced relative to its current value, so every run of this
                    // method shrinks the button by another 20 px.
                    buttonSelectCompanyLogo.FixedSize =
                        new Size(buttonSelectCompanyLogo.FixedSize.Width - 20, buttonSelectCompanyLogo.FixedSize.Height);
                    break;
                case "es-ES":
                    break;
            }

            // fix for minimum size of item panel
            switch (AppSettings.CurrentCulture.Name)
            {
                case "de-DE":
                    // Minimum widths shrink by 60 px for German and 40 px for English, e.g. 300
                    // becomes 240 or 260. They are relative and only safe to apply once per form
                    // instance.
                    itemContainer18.MinimumSize = new Size(itemContainer18.MinimumSize.Width - 60,
                        itemContainer18.MinimumSize.Height);
                    itemContainerOutputImageSettings2_8.MinimumSize = new Size(
                        itemContainerOutputImageSettings2_8.MinimumSize.Width - 60,
                        itemContainerOutputImageSettings2_8.MinimumSize.Height);
                    textBoxImageDescription.TextBoxWidth -= 60;
                    break;
                case "en-US":
                    itemContainer18.MinimumSize = new Size(itemContainer18.MinimumSize.Width - 40,
                        itemContainer18.MinimumSize.Height);
                    itemContainerOutputImageSettings2_8.MinimumSize = new Size(
                        itemContainerOutputImageSettings2_8.MinimumSize.Width - 40,
                        itemContainerOutputImageSettings2_8.MinimumSize.Height);
                    textBoxImageDescription.TextBoxWidth -= 40;
                    break;
                case "es-ES":
                    break;
            }

            // set background image for UI
            SceneControlExtension.SceneControl.Scene.ClearColor = AppSettings.OpenGLBackColor;

            // set file name
            textBoxFilename.Text = AppSettings.RayTracingImageName;

            // test for 64 bit vendor
            if (!Is64BitProcess)
            {
                // Only a process where IntPtr.Size is 4 loses the two 3840-wide entries. This
                // happens after the selected index was set above.
                comboBoxRenderResolution.Items.Remove(comboItemSize3840x2880);
                comboBoxRenderResolution.Items.Remove(comboItemSize3840x2160);
            }
            // update texture categories
            UpdateTextureCategoriesComboBox();

            // disable cardboard VR capability
            buttonOutputCardboard.Enabled = checkBoxActiveCardboard.Checked;

            // disable cardboard VR capability
            textBoxOutputStereoscopicCameraGap.Enabled = checkBoxActiveCardboard.Checked;
            // The cardboard fields are enabled from the checkbox state as it is at construction
            // time.
            textBoxOutputStereoscopicDisortion.Enabled = checkBoxActiveCardboard.Checked;

            // update cardboard VR output settings
            textBoxOutputStereoscopicCameraGap.Text =
                AppSettings.VRCameraDistance.ToString(AppSettings.CurrentCulture);
            textBoxOutputStereoscopicDisortion.Text =
                AppSettings.CardboardLenseCurvature.ToString(AppSettings.CurrentCulture);

            // active for gouraud shading mode normal in .obj needed -> not every body has it (must be calculated)
            buttonItemSetModeShaded.Visible = false;

            // update soft shadow settings (state is not final!)
            switchButtonSoftShadows.Visible = false;

            // hide support
            ribbonTabItemSupport.Visible = false;

            // hide viewer settings if not used via command line call
            if (!UseViewerMode)
                ribbonTabItemViewer.Visible = false;

            //
            // color theme
            //
            styleManager.ManagerStyle = DevComponents.DotNetBar.eStyle.Windows8Metro;
            // The Metro theme is generated from a white canvas and a mid-grey (140, 140, 140) base
            // colour.
            styleManager.MetroColorParameters =
                new global::DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(Color.White,
                    Color.FromArgb(140, 140, 140));
        }

        /// <summary>
        /// Init database to get last AppSettings used to restart with
        /// same settings.
        /// </summary>
        private void InitSceneSettingsFromDatabase()
        {
            AppSettings = new AppSettings(new SceneControlExtension.SceneSettings(), UseViewerMode);
            AppSettings.InitFromConfigFile();

            // if default values are in use do not update it to database!
            if (AppSettings.UsingDefaultValues)
            {
                // With default values only the in-memory culture is set, so nothing is written to
                // the database.
                AppSettings.CurrentCulture = _currentCulture;
            }
            else
            {
                // if UI language is diffrent to windows registry language -> update AppSettings
                if (!UseViewerMode && _currentCulture.Name != AppSettings.CurrentCulture.Name)
                {
                    AppSettings.CurrentCulture = _currentCulture;
                    AppSettings.UpdateAppSettingsInDatabase();
                }
                else
                {
                    AppSettings.CurrentCulture = _currentCulture;
                }
            }

            // set basic outline color
            _currentLineColor = CloneHelper.DeepClone(AppSettings.OpenGLLineColor.Name);
        }

        /// <summary>
        /// Init event handler for user interaction (MouseClick, MouseMove and MouseDoubleClick).
        /// </summary>
        private void InitEventhandler()
        {
            SceneControlExtension.SceneControl.MouseDoubleClick += SceneControlExtension_MouseDoubleClick;
            // Mouse moves go straight to the scene control's own handler, while clicks and double
            // clicks go through this form.
            SceneControlExtension.SceneControl.MouseMove += SceneControlExtension.OnMouseMove;
            SceneControlExtension.SceneControl.MouseClick += SceneControlExtension_MouseClick;
        }

        /// <summary>
        /// Update ComboBox list items and enable or disable them of he user interface.
        /// </summary>
        /// <param name="activateRibbonBars">True: they are enabled; False: they are disabled.</param>
        private void UpdateComboBoxes(bool activateRibbonBars)
        {
            if (activateRibbonBars)
            {
                // The combo items are refilled only when the bars are being enabled; disabling
                // leaves the old items in place.
                AddComboboxValues();
                ribbonBarSceneElements.Enabled = true;
            }
            else
            {
                ribbonBarSceneElements.Enabled = false;
            }
        }

        /// <summary>
        /// Leave application complete via ExitItem.
        /// </summary>
        private void superTabItemExit_Click(object sender, EventArgs e)
        {
            if (
                MessageBox.Show(ml.ml_string(237, "Exit application"),
                    ml.ml_string(7, "Exit"), MessageBoxButtons.YesNo) == DialogResult.Yes)
            {
                // Application.Exit closes the open forms, so PelvaTor_FormClosed still runs and
                // writes status "0".
                Application.Exit();
            }
        }

        /// <summary>
        /// Expand or collapse the categories of main form.
        /// </summary>
        private void buttonExpandAllTabs_Click(object sender, EventArgs e)
        {
            // The ribbon is toggled only when StopPreviewRendering returns true.
            if (!StopPreviewRendering()) return;

            // expand main category tabs
            Ribbon.Expanded = !Ribbon.Expanded;
        }

        private void applicationButton_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// If changes are done via SettingsForm the UI must be updated or the application restarted.
        /// </summary>
        private void buttonSettings_Click(object sender, EventArgs e)
        {
            // deep copy of current setting to find out changes
            _currentLineColor = CloneHelper.DeepClone(AppSettings.OpenGLLineColor.Name);
            // The form opens without blocking. Its changes are applied in AppSettingsFormOnClosed,
            // against the line colour snapshot taken just before opening.
            var settings = new AppSettingsForm(this);
            settings.Closed += AppSettingsFormOnClosed;
            settings.Show();
        }

        // If AppSettings form is closed these changes must be used in UI directly
        private void AppSettingsFormOnClosed(object sender, EventArgs eventArgs)
        {
            //
            // update UI and relaunch application when neccesary
            //
            var reInitApplication = false;

            // set multisample value
            switch (AppSettings.MultiSampling)
            {
                // This mapping and the resolution chain below repeat InitUserInterfaceSettings.
                // Both copies must change together, or the combos will disagree between startup
                // and after the settings form closes.
                case 1:
                    comboBoxMultisampleValue.SelectedIndex = 0;
                    break;
                case 2:
                    comboBoxMultisampleValue.SelectedIndex = 1;
                    break;
                case 4:
                    comboBoxMultisampleValue.SelectedIndex = 2;
                    break;
                case 8:
                    comboBoxMultisampleValue.SelectedIndex = 3;
                    break;
                case 16:
                    comboBoxMultisampleValue.SelectedIndex = 4;
                    break;
                default:
                    comboBoxMultisampleValue.SelectedIndex = 0;
                    break;
            }

            // set render resolution value
            if (AppSettings.RayTracingImageWidth == 800 && AppSettings.RayTracingImageHeight == 640)
                comboBoxRenderResolution.SelectedIndex = 1;
            else if (AppSettings.RayTracingImageWidth == 800 && AppSettings.RayTracingImageHeight == 450)
                comboBoxRenderResolution.SelectedIndex = 2;

            else if (AppSettings.RayTracingImageWidth == 1280 && AppSettings.RayTracingImageHeight == 1024)
                comboBoxRenderResolution.SelectedIndex = 3;
            else if (AppSettings.RayTracingImageWidth == 1280 && AppSettings.RayTracingImageHeight == 720)
                comboBoxRenderResolution.SelectedIndex = 4;

            else if (AppSettings.RayTracingImageWidth == 1920 && AppSettings.RayTracingImageHeight == 1440)
                comboBoxRenderResolution.SelectedIndex = 5;
            else if (AppSettings.RayTracingImageWidth == 1920 && AppSettings.RayTracingImageHeight == 1080)
                comboBoxRenderResolution.SelectedIndex = 6;

            else if (AppSettings.RayTracingImageWidth == 3840 && AppSettings.RayTracingImageHeight == 2880)
                comboBoxRenderResolution.SelectedIndex = 7;
            else if (AppSettings.RayTracingImageWidth == 3840 && AppSettings.RayTracingImageHeight == 2160)
                comboBoxRenderResolution.SelectedIndex = 8;
            else
                comboBoxRenderResolution.SelectedIndex = 0;

            // update global ambient intensity slider
            sliderAmbientLightIntensity.Value = AppSettings.AmbientIntensity;

            // update UI filename value
            textBoxFilename.Text = AppSettings.RayTracingImageName;

            // update cardboard VR output settings
            textBoxOutputStereoscopicCameraGap.Text =
                AppSettings.VRCameraDistance.ToString(AppSettings.CurrentCulture);
            textBoxOutputStereoscopicDisortion.Text =
                AppSettings.CardboardLenseCurvature.ToString(AppSettings.CurrentCulture);

            // check if current culture is not equal to expected culture in database
            if (_currentCulture.Name != AppSettings.CurrentCulture.Name)
            {
                // set chosen language in GUI to check culture informations
                Thread.CurrentThread.CurrentUICulture = AppSettings.CurrentCulture;
                // The thread culture is switched before asking, and answering No reverts it below.
                CultureInfo.DefaultThreadCurrentCulture = AppSettings.CurrentCulture;

                // if yes -> set new language after newly start of application
                if (
                    MessageBox.Show(
                        ml.ml_string(301, "Application needs to be restarted to set up new language settings.") +
                        Environment.NewLine +
                        ml.ml_string(302, "Current settings can be lost!") + Environment.NewLine +
                        ml.ml_string(303, "Switch the application language now?"),
                        ml.ml_string(304, "Application language"),
                        MessageBoxButtons.YesNo) == DialogResult.Yes)
                {
                    // set in Windows registry current langugae for next program start
                    SetAppInstallationLanguageInWindowsRegistry(AppSettings.CurrentCulture.Name);

                    // relaunch application
                    reInitApplication = true;
                }
                else
                {
                    // if no restart is done, keep the current language
                    Thread.CurrentThread.CurrentUICulture = _currentCulture;
                    // Answering No restores the session culture in the thread, in AppSettings and
                    // in the database, so the stored language matches the running one.
                    CultureInfo.DefaultThreadCurrentCulture = _currentCulture;
                    AppSettings.CurrentCulture = _currentCulture;
                    AppSettings.UpdateAppSettingsInDatabase();
                }
            }

            // check if current line color is not equal to expected line color in database
            if (_currentLineColor.Equals(AppSettings.OpenGLLineColor.Name) == false)
            {
                // if yes - do restart is application for complete update!
                if (
                    MessageBox.Show(
                        ml.ml_string(620, "Application needs to be restarted to set up new line color settings.") +
                        Environment.NewLine +
                        ml.ml_string(302, "Current settings can be lost!") + Environment.NewLine +
                        ml.ml_string(621, "Switch the application line color now?"),
                        ml.ml_string(622, "Application line color"),
                        MessageBoxButtons.YesNo) == DialogResult.Yes)
                {
                    // Answering No keeps the new colour in AppSettings without a restart. The next
                    // click on the settings button takes a fresh snapshot, so the question is not
                    // asked again.
                    reInitApplication = true;
                }
            }

            // update UI elements for support users
            if (AppSettings.UserMode.Contains("Support") || AppSettings.UserMode.Contains("Admin"))
            {
                ribbonTabItemSupport.Visible = true;
                // Each close of the settings form selects either the support tab or the scene tab,
                // whichever tab was active before.
                Ribbon.SelectedRibbonTabItem = ribbonTabItemSupport;
            }
            else
            {
                ribbonTabItemSupport.Visible = false;
                Ribbon.SelectedRibbonTabItem = ribbonTabItemScene;
            }

            // set background image for UI
            SceneControlExtension.SceneControl.Scene.ClearColor = AppSettings.OpenGLBackColor;

            // restart?
            if (reInitApplication)
                Application.Restart();
        }

        /// <summary>
        /// Show report form to send a user report.
        /// </summary>
        private void buttonItemHelp_Click(object sender, EventArgs e)
        {
            var report = new SendCrashReport(ml.ml_string(492, "User report (no error occured)"), "No error occured",
                true);
            report.Show();
        }

        // Close this sending window
        private void ReportOnClosed(object sender, EventArgs eventArgs)
        {
            Close();
        }

        /// <summary>
        /// When form closed just kill application this doing no more usefull things.
        /// </summary>
        private void PelvaTor_FormClosed(object sender, FormClosedEventArgs e)
        {
            // set application state to closed in registry
            UpdateAppStatusWindowsRegistry("0");

            // exit application
            Application.Exit();
        }

        /// <summary>
        /// Imortant tick handler to redraw SceneControlExtension while main
        /// UI is not active!
        /// </summary>
        private void timerUpdateOpenGLControl_Tick(object sender, EventArgs e)
        {
            // This timer runs only when UseOpenGLViewUpdateTimer was set at construction.
            SceneControlExtension.ForcePushingDefaultTexture();
        }

        /// <summary>
        /// Shows all stored benchmarking results after clicking this button.
        /// </summary>
        private void buttonShowCurrentResults_Click(object sender, EventArgs e)
        {
            var showResults = new ShowBenchmarkResultsForm(_benchmarkResults);
            showResults.Show();
        }

        //--------------------------------------------------------------------------------

        /// <summary>
        ///     Gets a value indicating whether the current process is 64 bit.
        /// </summary>
        public static bool Is64BitProcess => IntPtr.Size == 8;

        //------------------------------------------------------------------------------------------------
        //------------------------------------------------------------------------------------------------

        private void ribbonPanelViewer_SizeChanged(object sender, EventArgs e)
        {
            // The single-int Point constructor puts X in the low 16 bits and Y in the high 16
            // bits. For a positive result below 32768 this gives Y = 0; for example, a form width
            // of 1200 and a logo width of 150 give (1033, 0). The position uses the form width,
            // not the panel width.
            pictureBoxCompanyLogo.Location = new Point(Width - 17 - pictureBoxCompanyLogo.Width);
        }

        private void buttonShowHelpAndInfo_Click(object sender, EventArgs e)
        {
            var viewHelp = new ViewerHelp();
            viewHelp.Show();
        }

        private void panel3DContent_Resize(object sender, EventArgs e)
        {
            // test initialization finished
            if (SceneControlExtension == null) return;
            if (panel3DContent == null) return;
            if (AppSettings == null) return;

            // resize and move OpenGL scene control 
            SceneControlExtension.Dock = DockStyle.None;
            // The size is floored to a multiple of 8 px and centred only horizontally. For
            // example, a 1005 x 603 panel gives a 1000 x 600 control at X = (1005 - 1000) / 2 = 2,
            // Y = 0. Dock is set to None first, because a Fill dock would override these sizes.
            SceneControlExtension.Width = (int) Math.Floor(panel3DContent.Width / 8d) * 8;
            SceneControlExtension.Height = (int) Math.Floor(panel3DContent.Height / 8d) * 8;
            SceneControlExtension.Location = new Point((panel3DContent.Width - SceneControlExtension.Width) / 2, 0);

            // update width and height settings
            AppSettings.RayTracingImageWidth = SceneControlExtension.Width;
            AppSettings.RayTracingImageHeight = SceneControlExtension.Height;
        }

        /// <summary>
        /// Clean garbage collection!
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
