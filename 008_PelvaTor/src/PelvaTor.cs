/*
 * Holds the instance state of the application's main Windows Forms window. It declares the
 * DotNetBar ribbon controls, the Windows Forms timers and BackgroundWorkers, and the private
 * fields that the form's methods use to share scene, camera, lighting, benchmark, stereoscopic and
 * texture state between event handlers. The Timer alias in the using block binds the bare name to
 * System.Windows.Forms.Timer, because System.Threading, which is also imported, has its own Timer
 * and the name would otherwise be ambiguous. Apart from the constants and the readonly culture,
 * every field starts at its type's default of false, 0 or null, so each reference must be assigned
 * before it is used.
 */
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Management;
using System.Net.Mail;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows.Forms;
using System.Xml.Serialization;
using CoreExtension;
using CoreExtension.LightingExtension;
using DevComponents.DotNetBar;
using DevComponents.Editors;
using DevComponents.Editors.Double;
using DevComponents.Schedule.Model;
using Newtonsoft.Json;
using NLog;
using SceneControlExtension;
using SharpGL;
using SharpGL.Enumerations;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Core;
using SharpGL.SceneGraph.Primitives;
using Timer = System.Windows.Forms.Timer;

namespace PelvaTor
{
    public partial class PelvaTor : Form
    {
        #region Variables

        /// <summary>
        /// Compile-time constant. The compiler folds any branch on it, so code guarded by it is
        /// dead in this build. Because it is protected, a subclass in another assembly keeps the
        /// value it was compiled against until that assembly is rebuilt.
        /// </summary>
        protected const bool ShowHiddenFeatures = false;
        /// <summary>
        /// Starts false. Like the other bool flags here it is a plain field with no
        /// synchronisation, so keep its reads and writes on the UI thread, where Windows Forms
        /// event and timer handlers run.
        /// </summary>
        private bool _sceneIsLoading;

        /// <summary>
        /// Contains all the outline coloring folder for the disco mode.
        /// This is the fix for rendering issues on the outline with multiple coloring modes.
        /// </summary>
        private Folder _outlineColoringFix;

        /// <summary>
        /// Contains the culture for language
        /// </summary>
        private readonly CultureInfo _currentCulture;

        /// <summary>
        /// The global:: prefix makes the type name resolve from the root namespace, so the field,
        /// which has the same name as its type, cannot shadow the type it declares. The field is
        /// public and writable, and it is null until something assigns it.
        /// </summary>
        public global::SceneControlExtension.SceneControlExtension SceneControlExtension;
        /// <summary>
        /// Null until it is first assigned, so any code that reads it before a colour is chosen
        /// must handle null.
        /// </summary>
        private string _currentLineColor;

        /// <summary>
        /// Designer-pattern container for non-visual components. It is null unless it is created.
        /// </summary>
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Root DotNetBar ribbon control. In DotNetBar each RibbonTabItem below selects a
        /// RibbonPanel, and that panel hosts the RibbonBar groups of its page.
        /// </summary>
        private DevComponents.DotNetBar.RibbonControl Ribbon;
        private DevComponents.DotNetBar.RibbonPanel ribbonPanelScene;
        private DevComponents.DotNetBar.RibbonBar ribbonBarSceneContent;
        private DevComponents.DotNetBar.RibbonPanel ribbonPanelCamera;
        private DevComponents.DotNetBar.RibbonTabItem ribbonTabItemScene;
        private DevComponents.DotNetBar.RibbonTabItem ribbonTabItemCamera;
        private DevComponents.DotNetBar.RibbonPanel ribbonPanelOutput;
        private DevComponents.DotNetBar.RibbonPanel ribbonPanelLighing;
        private DevComponents.DotNetBar.RibbonTabItem ribbonTabItemLighting;
        private DevComponents.DotNetBar.RibbonTabItem ribbonTabItemOutput;
        private DevComponents.DotNetBar.RibbonBar ribbonBarSceneViewMode;
        private DevComponents.DotNetBar.RibbonBar ribbonBarSceneElements;
        /// <summary>
        /// DotNetBar component that applies one visual style to the DotNetBar controls of the
        /// application.
        /// </summary>
        private DevComponents.DotNetBar.StyleManager styleManager;
        private DevComponents.DotNetBar.LabelItem spacer3;
        private DevComponents.DotNetBar.LabelItem spacer4;
        private DevComponents.DotNetBar.LabelItem spacer6;
        private DevComponents.DotNetBar.RibbonBar ribbonBarSwitchCamera;
        private DevComponents.DotNetBar.LabelItem spacer8;
        private DevComponents.DotNetBar.ItemContainer itemContainerCameraNumber;
        private DevComponents.DotNetBar.ItemContainer itemContainerCameraNumber2;
        private DevComponents.DotNetBar.LabelItem labelItemCameraNumber;
        private DevComponents.DotNetBar.ComboBoxItem comboBoxCameras;
        private DevComponents.Editors.ComboItem comboItem1;
        private DevComponents.DotNetBar.ButtonItem buttonAddCamera;
        private DevComponents.DotNetBar.LabelItem spacer9;
        private DevComponents.DotNetBar.LabelItem spacer10;
        private DevComponents.DotNetBar.RibbonBar ribbonBarFieldOfView;
        private DevComponents.DotNetBar.ItemContainer itemContainerCameraFOV;
        private DevComponents.DotNetBar.SliderItem sliderCameraFieldOfView;
        private DevComponents.DotNetBar.RibbonBar ribbonBarCameraTarget;
        private DevComponents.DotNetBar.LabelItem spacer13;
        private DevComponents.DotNetBar.ItemContainer itemContainerCameraTarget;
        private DevComponents.DotNetBar.ItemContainer itemContainerCameraTarget_1;
        private DevComponents.DotNetBar.LabelItem labelItemCameraTargetX;
        /// <summary>
        /// Values reach the form as text from this box and its sibling coordinate boxes. Parsing
        /// depends on the culture used, so a string such as "1,5" reads as 1.5 under a culture with
        /// a comma decimal separator but not under the invariant culture.
        /// </summary>
        private DevComponents.DotNetBar.TextBoxItem textBoxCameraTargetX;
        private DevComponents.DotNetBar.LabelItem labelItemCameraTargetScaler1;
        private DevComponents.DotNetBar.ItemContainer itemContainerCmaeraTarget_2;
        private DevComponents.DotNetBar.LabelItem labelItemCameraTargetY;
        private DevComponents.DotNetBar.TextBoxItem textBoxCameraTargetY;
        private DevComponents.DotNetBar.LabelItem labelItemCameraTargetScaler2;
        private DevComponents.DotNetBar.ItemContainer itemContainerCameraTarget_3;
        private DevComponents.DotNetBar.LabelItem labelItemCameraTargetZ;
        private DevComponents.DotNetBar.TextBoxItem textBoxCameraTargetZ;
        private DevComponents.DotNetBar.LabelItem labelItemCameraTargetScaler3;
        private DevComponents.DotNetBar.LabelItem spacer14;
        private DevComponents.DotNetBar.RibbonBar ribbonBarCameraPosition;
        private DevComponents.DotNetBar.LabelItem spacer11;
        private DevComponents.DotNetBar.ItemContainer itemContainerCameraPosition1;
        private DevComponents.DotNetBar.ItemContainer itemContainerCameraPosition1_1;
        private DevComponents.DotNetBar.LabelItem labelItemCameraPositionX;
        private DevComponents.DotNetBar.TextBoxItem textBoxCameraPositionX;
        private DevComponents.DotNetBar.LabelItem labelItemCameraPositionScaler1;
        private DevComponents.DotNetBar.ItemContainer itemContainerCameraPosition1_2;
        private DevComponents.DotNetBar.LabelItem labelItemCameraPositionY;
        private DevComponents.DotNetBar.TextBoxItem textBoxCameraPositionY;
        private DevComponents.DotNetBar.LabelItem labelItemCameraPositionScaler2;
        private DevComponents.DotNetBar.ItemContainer itemContainerCameraPosition1_3;
        private DevComponents.DotNetBar.LabelItem labelItemCameraPositionZ;
        private DevComponents.DotNetBar.LabelItem labelItemCameraPositionScaler3;
        private DevComponents.DotNetBar.LabelItem spacer12;
        private DevComponents.DotNetBar.RibbonBar ribbonBarLightIntensity;
        private DevComponents.DotNetBar.ItemContainer itemContainerLightingIntensity;
        private DevComponents.DotNetBar.SliderItem sliderLightIntensity;
        private DevComponents.DotNetBar.RibbonBar ribbonBarLightPosition;
        private DevComponents.DotNetBar.LabelItem spacer18;
        private DevComponents.DotNetBar.ItemContainer itemContainer37;
        private DevComponents.DotNetBar.ItemContainer itemContainer38;
        private DevComponents.DotNetBar.LabelItem labelLightingPositionX;
        private DevComponents.DotNetBar.TextBoxItem textBoxLightPositionX;
        private DevComponents.DotNetBar.LabelItem labelLightingPositionMM1;
        private DevComponents.DotNetBar.ItemContainer itemContainer39;
        private DevComponents.DotNetBar.LabelItem labelLightingPositionY;
        private DevComponents.DotNetBar.TextBoxItem textBoxLightPositionY;
        private DevComponents.DotNetBar.LabelItem labelLightingPositionMM2;
        private DevComponents.DotNetBar.ItemContainer itemContainer40;
        private DevComponents.DotNetBar.LabelItem labelLightingPositionZ;
        private DevComponents.DotNetBar.TextBoxItem textBoxLightPositionZ;
        private DevComponents.DotNetBar.LabelItem labelLightingPositionMM3;
        private DevComponents.DotNetBar.LabelItem spacer19;
        private DevComponents.DotNetBar.RibbonBar ribbonBarLights;
        private DevComponents.DotNetBar.LabelItem spacer15;
        private DevComponents.DotNetBar.ItemContainer itemContainerLightingLights;
        private DevComponents.DotNetBar.ItemContainer itemContainerLightingLights_1;
        private DevComponents.DotNetBar.LabelItem labelItemLightingLightsNumber;
        private DevComponents.DotNetBar.ComboBoxItem comboBoxLights;
        private DevComponents.Editors.ComboItem comboItem3;
        private DevComponents.DotNetBar.LabelItem spacer16;
        private DevComponents.DotNetBar.ItemContainer itemContainerLightingLights2;
        private DevComponents.DotNetBar.SwitchButtonItem switchButtonLightEnabled;
        private DevComponents.DotNetBar.SwitchButtonItem switchButtonLightResultsShadow;
        private DevComponents.DotNetBar.LabelItem spacer17;
        private DevComponents.DotNetBar.ButtonItem buttonItemCreateReport;
        private DevComponents.DotNetBar.ButtonItem buttonExpandAllTabs;
        private DevComponents.DotNetBar.RibbonBar ribbonBarOutputImageSettings;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputImageSettings;
        private DevComponents.DotNetBar.ButtonItem buttonQuickPreview;
        private DevComponents.DotNetBar.RibbonBar ribbonBarRayTracing;
        private DevComponents.DotNetBar.LabelItem spacer23;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputRaytracing;
        private DevComponents.DotNetBar.SwitchButtonItem switchButtonUseMulticore;
        private DevComponents.DotNetBar.SwitchButtonItem switchButtonRenderAllCameras;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputRaytracing_1;
        private DevComponents.DotNetBar.LabelItem spacer24;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputRaytracing2;
        private DevComponents.DotNetBar.ButtonItem buttonPreviewRaytrace;
        private DevComponents.DotNetBar.ButtonItem buttonRaytraceToFile;
        private DevComponents.DotNetBar.ButtonItem buttonSetOutputFolder;
        private DevComponents.DotNetBar.RibbonBar ribbonBarCameraModes;
        private DevComponents.DotNetBar.ItemContainer itemContainerCameraMode;
        private DevComponents.DotNetBar.ButtonItem buttonItemCameraModeFrontView;
        private DevComponents.DotNetBar.ButtonItem buttonItemCameraModeSideView;
        private DevComponents.DotNetBar.ButtonItem buttonItemCameraModeTopView;
        /// <summary>
        /// Unlike most controls here these combo items are public, so code outside the form can
        /// read or change them directly.
        /// </summary>
        public DevComponents.Editors.ComboItem comboItemAAOff;
        public DevComponents.Editors.ComboItem comboItemAA2x;
        public DevComponents.Editors.ComboItem comboItemAA4x;
        public DevComponents.Editors.ComboItem comboItemAA8x;
        public DevComponents.Editors.ComboItem comboItemAA16x;
        private DevComponents.DotNetBar.LabelItem spacer7;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneViewMode;
        private DevComponents.DotNetBar.ButtonItem buttonSetModeWireframe;
        private DevComponents.DotNetBar.ButtonItem buttonSetModeFlatShading;
        private DevComponents.DotNetBar.ButtonItem buttonItemSetModeShaded;
        private DevComponents.DotNetBar.ButtonItem buttonItemSetModeGlassy;
        private DevComponents.DotNetBar.LabelItem spacer1;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneLoad;
        private DevComponents.DotNetBar.ButtonItem buttonItemLoad;
        private DevComponents.DotNetBar.LabelItem spacer2;
        private System.Windows.Forms.Panel panelMessagingArea;
        private DevComponents.DotNetBar.LabelX labelFooterMessage;
        /// <summary>
        /// A Windows Forms timer raises Tick on the UI thread through the message loop. Its handler
        /// may therefore touch controls directly, but any slow work inside it stalls the whole
        /// interface until it returns.
        /// </summary>
        private System.Windows.Forms.Timer timerUpdateCurrentCameraValue;
        private DevComponents.DotNetBar.RibbonBar ribbonBarAmbientLight;
        private DevComponents.DotNetBar.ItemContainer itemContainerLightingAmbientLight;
        private DevComponents.DotNetBar.SliderItem sliderAmbientLightIntensity;
        /// <summary>
        /// Runs on the UI thread like every Windows Forms timer, so it suits polling progress that
        /// a background thread records and copying it into controls.
        /// </summary>
        private System.Windows.Forms.Timer timerUpdateRayTracingProgress;
        /// <summary>
        /// A BackgroundWorker runs DoWork on a thread-pool thread, so controls must not be touched
        /// there. ProgressChanged and RunWorkerCompleted return to the UI thread when the worker
        /// was started from it. Calling RunWorkerAsync while the worker is still busy throws
        /// InvalidOperationException.
        /// </summary>
        private System.ComponentModel.BackgroundWorker backgroundWorkerRenderAllCameras;
        private DevComponents.DotNetBar.TextBoxItem textBoxCameraPositionZ;
        /// <summary>
        /// Ticks on the UI thread, so any handler that reacts to file changes does its control
        /// updates here and not on the watcher's thread.
        /// </summary>
        private System.Windows.Forms.Timer timerFileObserver;
        private System.Windows.Forms.Timer timerSilentUIProgress;
        /// <summary>
        /// Same threading rules as the other BackgroundWorkers: DoWork on a pool thread, with
        /// completion and progress events marshalled back to the UI thread.
        /// </summary>
        private System.ComponentModel.BackgroundWorker backgroundWorkerSilentUI;
        /// <summary>
        /// Another UI-thread timer. Its Tick runs only while Enabled is true and the message loop
        /// is pumping.
        /// </summary>
        private System.Windows.Forms.Timer timerFooterProgressUpdate;
        private DevComponents.DotNetBar.ButtonItem buttonViewModePreview;
        private DevComponents.DotNetBar.ComboBoxItem comboBoxItem1;
        private DevComponents.Editors.ComboItem comboItem2;
        private DevComponents.Editors.ComboItem comboItem4;
        private DevComponents.Editors.ComboItem comboItem5;
        private DevComponents.Editors.ComboItem comboItem6;
        private DevComponents.Editors.ComboItem comboItem7;
        private DevComponents.Editors.ComboItem comboItem8;
        private DevComponents.Editors.ComboItem comboItem9;
        private DevComponents.Editors.ComboItem comboItem10;
        private DevComponents.Editors.ComboItem comboItem11;
        private DevComponents.DotNetBar.ComboBoxItem comboBoxItem2;
        private DevComponents.Editors.ComboItem comboItem12;
        private DevComponents.Editors.ComboItem comboItem13;
        private DevComponents.Editors.ComboItem comboItem14;
        private DevComponents.Editors.ComboItem comboItem15;
        private DevComponents.Editors.ComboItem comboItem16;
        private DevComponents.Editors.ComboItem comboItem17;
        private DevComponents.Editors.ComboItem comboItem18;
        private DevComponents.Editors.ComboItem comboItem19;
        private DevComponents.Editors.ComboItem comboItem20;
        private DevComponents.DotNetBar.ComboBoxItem comboBoxItem3;
        private DevComponents.Editors.ComboItem comboItem21;
        private DevComponents.Editors.ComboItem comboItem22;
        private DevComponents.Editors.ComboItem comboItem23;
        private DevComponents.Editors.ComboItem comboItem24;
        private DevComponents.Editors.ComboItem comboItem25;
        private DevComponents.Editors.ComboItem comboItem26;
        private DevComponents.Editors.ComboItem comboItem27;
        private DevComponents.Editors.ComboItem comboItem28;
        private DevComponents.Editors.ComboItem comboItem29;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputImageSettings2;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputImageSettings2_1;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputImageSettings2_2;
        private DevComponents.DotNetBar.LabelItem labelItemOutputFilename;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputImageSettings2_3;
        private DevComponents.DotNetBar.TextBoxItem textBoxFilename;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputImageSettings2_4;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputImageSettings2_5;
        private DevComponents.DotNetBar.LabelItem labelItemOutputSize;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputImageSettings2_6;
        /// <summary>
        /// Public like the anti-aliasing items, so the render-size choices can be read from outside
        /// the form.
        /// </summary>
        public DevComponents.Editors.ComboItem comboItemSizePreview;
        public DevComponents.Editors.ComboItem comboItemSize800x640;
        public DevComponents.Editors.ComboItem comboItemSize800x450;
        public DevComponents.Editors.ComboItem comboItemSize1280x1024;
        public DevComponents.Editors.ComboItem comboItemSize1280x720;
        public DevComponents.Editors.ComboItem comboItemSize1920x1440;
        public DevComponents.Editors.ComboItem comboItemSize1920x1080;
        public DevComponents.Editors.ComboItem comboItemSize3840x2880;
        public DevComponents.Editors.ComboItem comboItemSize3840x2160;
        private DevComponents.DotNetBar.ButtonItem buttonSettings;
        private DevComponents.DotNetBar.LabelItem labelItem61;
        /// <summary>
        /// Its Tick runs on the UI thread, so it is one place where the OpenGL control can be
        /// redrawn or refreshed without crossing threads.
        /// </summary>
        private System.Windows.Forms.Timer timerUpdateOpenGLControl;
        private DevComponents.DotNetBar.RibbonPanel ribbonPanelSupport;
        private DevComponents.DotNetBar.RibbonBar ribbonBarBenchmark;
        private DevComponents.DotNetBar.RibbonBar ribbonBarSupportLogs;
        private DevComponents.DotNetBar.RibbonTabItem ribbonTabItemSupport;
        private DevComponents.DotNetBar.ButtonItem buttonItemLogs;
        private DevComponents.DotNetBar.ButtonItem buttonRunPreviewBenchmark;
        private DevComponents.DotNetBar.ButtonItem buttonBenchmarkSendResults;
        private DevComponents.DotNetBar.ItemContainer itemContainer5;
        private DevComponents.DotNetBar.LabelItem labelChooseSceneAndPreset;
        private DevComponents.DotNetBar.ComboBoxItem comboBoxSceneForPresets;
        private DevComponents.DotNetBar.ItemContainer itemContainer6;
        private DevComponents.DotNetBar.ButtonItem buttonBenchmarkPreset1;
        private DevComponents.DotNetBar.ButtonItem buttonBenchmarkPreset2;
        private DevComponents.DotNetBar.ButtonItem buttonBenchmarkPreset3;
        private DevComponents.DotNetBar.ButtonItem buttonRunFileBenchmark;
        private DevComponents.DotNetBar.LabelItem spacer100;
        private DevComponents.DotNetBar.ItemContainer itemContainerSupportBenchmark;
        private DevComponents.DotNetBar.LabelItem labelBenchmarkOverall;
        private DevComponents.DotNetBar.LabelItem labelBenchmarkOverallStopwatch;
        private DevComponents.DotNetBar.ButtonItem buttonBenchmarkCancel;
        private DevComponents.DotNetBar.LabelItem labelItem9;
        private DevComponents.DotNetBar.LabelItem labelItem13;
        private DevComponents.DotNetBar.LabelItem labelBenchmarkLastDuration;
        private DevComponents.DotNetBar.LabelItem labelItem1;
        private DevComponents.DotNetBar.LabelItem labelItem2;
        private DevComponents.DotNetBar.LabelItem labelItem3;
        private DevComponents.DotNetBar.RibbonBar ribbonBarSupportHardware;
        private DevComponents.DotNetBar.ItemContainer itemContainerSupportHardwareV;
        private DevComponents.DotNetBar.ItemContainer itemContainerSupportHardwareH1;
        private DevComponents.DotNetBar.LabelItem labelHardwareCPU;
        private DevComponents.DotNetBar.LabelItem labelHardwareCPUValue;
        private DevComponents.DotNetBar.ItemContainer itemContainer12;
        private DevComponents.DotNetBar.ItemContainer itemContainerSupportHardwareH2;
        private DevComponents.DotNetBar.LabelItem labelHardwareGPU;
        private DevComponents.DotNetBar.LabelItem labelHardwareGPUValue;
        private DevComponents.DotNetBar.ItemContainer itemContainer14;
        private DevComponents.DotNetBar.ItemContainer itemContainerSupportHardwareH3;
        private DevComponents.DotNetBar.LabelItem labelHardwareHarddrive;
        private DevComponents.DotNetBar.LabelItem labelHardwareHarddriveAndSize;
        private DevComponents.DotNetBar.ItemContainer itemContainer16;
        private DevComponents.DotNetBar.ItemContainer itemContainerSupportHardwareH4;
        private DevComponents.DotNetBar.LabelItem labelHardwareRam;
        private DevComponents.DotNetBar.LabelItem labelHardwareRamSizeAndUsage;
        private DevComponents.Editors.ComboItem comboItemScenario1a;
        private DevComponents.Editors.ComboItem comboItemScenario1b;
        private DevComponents.Editors.ComboItem comboItemScenario1c;
        private DevComponents.Editors.ComboItem comboItemScenario2;
        private DevComponents.Editors.ComboItem comboItemScenario3a;
        private DevComponents.Editors.ComboItem comboItemScenario3b;
        private DevComponents.Editors.ComboItem comboItemScenario4a;
        private DevComponents.Editors.ComboItem comboItemScenario4b;
        private DevComponents.Editors.ComboItem comboItemScenario4c;
        private DevComponents.Editors.ComboItem comboItemScenario5;
        private DevComponents.Editors.ComboItem comboItemScenario6;
        /// <summary>
        /// Ticks on the UI thread. Its interval is a minimum rather than a guarantee, so it cannot
        /// serve as a precise stopwatch.
        /// </summary>
        private System.Windows.Forms.Timer timerBenchmark;
        private DevComponents.DotNetBar.ButtonItem buttonShowCurrentResults;
        private DevComponents.DotNetBar.RibbonPanel ribbonPanelTexture;
        private DevComponents.DotNetBar.RibbonTabItem ribbonTabItemTexture;
        private DevComponents.DotNetBar.ButtonItem buttonItemSave;
        private DevComponents.DotNetBar.RibbonPanel ribbonPanelViewer;
        private DevComponents.DotNetBar.RibbonBar ribbonBarViewerCamera;
        private DevComponents.DotNetBar.LabelItem labelItem15;
        private DevComponents.DotNetBar.ItemContainer itemContainer20;
        private DevComponents.DotNetBar.ItemContainer itemContainer21;
        private DevComponents.DotNetBar.LabelItem labelItemViewerCameraID;
        private DevComponents.DotNetBar.ComboBoxItem comboBoxViewerCameras;
        private DevComponents.DotNetBar.LabelItem labelItem17;
        private DevComponents.DotNetBar.LabelItem labelItem18;
        private DevComponents.DotNetBar.RibbonBar ribbonBarViewerScene;
        private DevComponents.DotNetBar.ButtonItem buttonItemViewerLoad;
        private DevComponents.DotNetBar.ButtonItem buttonItemViewerPreview;
        private DevComponents.DotNetBar.RibbonTabItem ribbonTabItemViewer;
        private DevComponents.DotNetBar.ButtonItem buttonViewerShowAll;
        private DevComponents.DotNetBar.ButtonItem buttonShowHelpAndInfo;
        private System.Windows.Forms.PictureBox pictureBoxCompanyLogo;
        private DevComponents.DotNetBar.RibbonBar ribbonBarOutputVR;
        private DevComponents.DotNetBar.ItemContainer itemContainer15;
        private DevComponents.DotNetBar.LabelItem labelOutputCameraGap;
        private DevComponents.DotNetBar.TextBoxItem textBoxOutputStereoscopicCameraGap;
        private DevComponents.DotNetBar.LabelItem labelOutputMm1;
        private DevComponents.Editors.ComboItem comboItemStereoscopicResolutionHigh;
        private DevComponents.Editors.ComboItem comboItemStereoscopicResolutionMedium;
        private DevComponents.Editors.ComboItem comboItemStereoscopicResolutionLow;
        private DevComponents.Editors.ComboItem comboItemStereoscopicResolutionMinimal;
        private DevComponents.DotNetBar.ButtonItem buttonOutputCardboard;
        private DevComponents.Editors.ComboItem comboItemStereoscopicResolutionHighCardboard;
        private DevComponents.Editors.ComboItem comboItemStereoscopicResolutionMediumCardboard;
        private DevComponents.Editors.ComboItem comboItemStereoscopicResolutionLowCardboard;
        private DevComponents.Editors.ComboItem comboItemStereoscopicResolutionMinimalCardboard;
        /// <summary>
        /// DoWork for this worker and the cardboard worker below runs off the UI thread, so results
        /// meant for controls must go through their completion or progress events.
        /// </summary>
        private System.ComponentModel.BackgroundWorker backgroundWorkerStereoscopicLR;
        private System.ComponentModel.BackgroundWorker backgroundWorkerCardboard;
        /// <summary>
        /// Public, so other classes can read the selected render resolution and multisample setting
        /// straight from these combo boxes.
        /// </summary>
        public DevComponents.DotNetBar.ComboBoxItem comboBoxRenderResolution;
        public DevComponents.DotNetBar.ComboBoxItem comboBoxMultisampleValue;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneElements;
        private DevComponents.DotNetBar.ItemContainer itemContainer7;
        private DevComponents.DotNetBar.LabelItem labelSceneElement;
        private DevComponents.DotNetBar.ComboBoxItem comboBoxSceneElements;
        private DevComponents.DotNetBar.ItemContainer itemContainer1;
        private DevComponents.DotNetBar.ItemContainer itemContainer2;
        private DevComponents.DotNetBar.LabelItem labelOutputMulticore;
        private DevComponents.DotNetBar.LabelItem labelOutputAllCameras;
        private DevComponents.DotNetBar.LabelItem labelOutputMultisample;
        private DevComponents.DotNetBar.CheckBoxItem checkBoxActiveCardboard;
        private DevComponents.DotNetBar.LabelItem labelIOutputDistortion;
        private DevComponents.DotNetBar.TextBoxItem textBoxOutputStereoscopicDisortion;
        private DevComponents.DotNetBar.ItemContainer itemContainer17;
        private DevComponents.DotNetBar.ItemContainer itemContainerVR;
        private DevComponents.DotNetBar.RibbonBar ribbonBarTextureBackground;
        private DevComponents.DotNetBar.ItemContainer itemContainerTextureBackground;
        private DevComponents.DotNetBar.LabelItem labelItemSliderRemoveBackground;
        private DevComponents.DotNetBar.SliderItem sliderItemTextureBackgroundRemoveAccuracy;
        private DevComponents.DotNetBar.RibbonBar ribbonBarTextureModify;
        private DevComponents.DotNetBar.LabelItem labelItem10;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture1;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture1_1;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture1_4;
        private DevComponents.DotNetBar.LabelItem labelItemOffset;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture1_2;
        private DevComponents.DotNetBar.LabelItem labelItemOffsetX;
        private DevComponents.DotNetBar.TextBoxItem textBoxTextureOffsetX;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture1_3;
        private DevComponents.DotNetBar.LabelItem labelItemOffsetY;
        private DevComponents.DotNetBar.TextBoxItem textBoxTextureOffsetY;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture2;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture2_1;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture2_2;
        private DevComponents.DotNetBar.LabelItem labelItemScale;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture2_3;
        private DevComponents.DotNetBar.LabelItem labelItem7;
        private DevComponents.DotNetBar.TextBoxItem textBoxTextureScaleU;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture2_4;
        private DevComponents.DotNetBar.LabelItem labelItemScaleV;
        private DevComponents.DotNetBar.TextBoxItem textBoxTextureScaleV;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture3;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture3_1;
        private DevComponents.DotNetBar.LabelItem labelTextureTransparency;
        private DevComponents.DotNetBar.SliderItem sliderTextureAlpha;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture3_2;
        private DevComponents.DotNetBar.LabelItem labelTextureRotation;
        private DevComponents.DotNetBar.SliderItem sliderTextureRotation;
        private DevComponents.DotNetBar.ItemContainer itemContainerSceneTexture3_3;
        private DevComponents.DotNetBar.LabelItem labelTextureGroup;
        private DevComponents.DotNetBar.ComboBoxItem comboBoxItemTextureGroups;
        private DevComponents.DotNetBar.ButtonItem buttonItemNewTextureGroup;
        private DevComponents.DotNetBar.LabelItem labelItem11;
        private DevComponents.DotNetBar.LabelItem labelItem12;
        private DevComponents.DotNetBar.LabelItem labelItem14;
        private DevComponents.DotNetBar.ItemContainer itemContainer19;
        private DevComponents.DotNetBar.ItemContainer itemContainer23;
        private DevComponents.DotNetBar.ItemContainer itemContainer25;
        private DevComponents.DotNetBar.LabelItem labelTextureShininess;
        private DevComponents.DotNetBar.ItemContainer itemContainer26;
        private DevComponents.DotNetBar.LabelItem labelTextureShininessPercent;
        private DevComponents.DotNetBar.TextBoxItem textBoxTextureShininess;
        private DevComponents.DotNetBar.TextBoxItem textBoxItem1;
        private DevComponents.DotNetBar.ItemContainer itemContainer24;
        private DevComponents.DotNetBar.LabelItem labelItem16;
        private DevComponents.DotNetBar.RibbonPanel ribbonPanel3;
        private DevComponents.DotNetBar.RibbonTabItem ribbonTabInterior;
        private DevComponents.DotNetBar.ButtonItem buttonItemShowAll;
        private DevComponents.DotNetBar.LabelItem labelItem19;
        private DevComponents.DotNetBar.ItemContainer itemContainer44;
        private DevComponents.DotNetBar.LabelItem labelSceneElementVisible;
        private DevComponents.DotNetBar.ItemContainer itemContainer8;
        private DevComponents.DotNetBar.SwitchButtonItem switchButtonSceneElementVisibility;
        private DevComponents.DotNetBar.RibbonBar ribbonBarTextureGallery;
        private DevComponents.DotNetBar.ItemContainer itemContainer9;
        private DevComponents.DotNetBar.LabelItem labelTextureGallery;
        private DevComponents.DotNetBar.ComboBoxItem comboBoxTextureCategories;
        private DevComponents.DotNetBar.LabelItem spacer50;
        private DevComponents.DotNetBar.ItemContainer itemContainer3;
        private DevComponents.DotNetBar.GalleryContainer galleryContainerTextures;
        private DevComponents.DotNetBar.LabelItem labelItem4;
        private DevComponents.DotNetBar.ItemContainer itemContainer10;
        private DevComponents.DotNetBar.ButtonItem buttonChooseCategory;
        private DevComponents.DotNetBar.ButtonItem buttonLoadTexture;
        private DevComponents.DotNetBar.CheckBoxItem checkBoxChangeEverywhere;
        private DevComponents.DotNetBar.ItemContainer itemContainer27;
        private DevComponents.DotNetBar.LabelItem labelItem21;
        private DevComponents.DotNetBar.SwitchButtonItem switchButtonSoftShadows;
        private DevComponents.DotNetBar.ItemContainer itemContainerCameraNumber3;
        private DevComponents.DotNetBar.ButtonItem buttonCameraResetToDefault;
        private DevComponents.DotNetBar.ItemContainer itemContainer29;
        private DevComponents.DotNetBar.ButtonItem buttonViewerCameraFront;
        private DevComponents.DotNetBar.ButtonItem buttonViewerCameraSide;
        private DevComponents.DotNetBar.ButtonItem buttonViewerCameraTop;
        private DevComponents.DotNetBar.RibbonBar ribbonBarViewerViewMode;
        private DevComponents.DotNetBar.LabelItem labelItem22;
        private DevComponents.DotNetBar.ItemContainer itemContainer30;
        private DevComponents.DotNetBar.ButtonItem buttonViewerViewModeLines;
        private DevComponents.DotNetBar.ButtonItem buttonViewerViewModeShaded;
        private DevComponents.DotNetBar.ButtonItem buttonViewerViewModeLinesGlassy;
        private DevComponents.DotNetBar.LabelItem labelItem23;
        private DevComponents.DotNetBar.RibbonBar ribbonBarSceneCabinet;
        private DevComponents.DotNetBar.LabelItem labelItem24;
        private DevComponents.DotNetBar.ItemContainer itemContainer22;
        private DevComponents.DotNetBar.ItemContainer itemContainer31;
        private DevComponents.DotNetBar.LabelItem labelSelectCabinet;
        private DevComponents.DotNetBar.ComboBoxItem comboBoxCabinets;
        private DevComponents.DotNetBar.ItemContainer itemContainer32;
        private DevComponents.DotNetBar.SwitchButtonItem switchButtonCabinetVisibilty;
        private DevComponents.DotNetBar.LabelItem labelItem25;
        private DevComponents.DotNetBar.ItemContainer itemContainer33;
        private DevComponents.DotNetBar.ItemContainer itemContainer34;
        private DevComponents.DotNetBar.LabelItem labelCabinetPositionX;
        private DevComponents.DotNetBar.TextBoxItem textBoxCabinetPosX;
        private DevComponents.DotNetBar.LabelItem labelCabinetPositionMM1;
        private DevComponents.DotNetBar.ItemContainer itemContainer35;
        private DevComponents.DotNetBar.LabelItem labelCabinetPositionY;
        private DevComponents.DotNetBar.TextBoxItem textBoxCabinetPosY;
        private DevComponents.DotNetBar.LabelItem labelCabinetPositionMM2;
        private DevComponents.DotNetBar.ItemContainer itemContainer36;
        private DevComponents.DotNetBar.LabelItem labelCabinetPositionZ;
        private DevComponents.DotNetBar.TextBoxItem textBoxCabinetPosZ;
        private DevComponents.DotNetBar.LabelItem labelCabinetPositionMM3;
        private DevComponents.DotNetBar.LabelItem labelItem32;
        private DevComponents.DotNetBar.RibbonBar ribbonBar3;
        private DevComponents.DotNetBar.LabelItem labelItem41;
        private DevComponents.DotNetBar.ItemContainer itemContainer52;
        private DevComponents.DotNetBar.LabelItem labelInteriorScale;
        private DevComponents.DotNetBar.TextBoxItem textBoxInteriorScale;
        private DevComponents.DotNetBar.LabelItem labelInteriorRotation;
        private DevComponents.DotNetBar.TextBoxItem textBoxInteriorRotation;
        private DevComponents.DotNetBar.LabelItem labelItem62;
        private DevComponents.DotNetBar.RibbonBar ribbonBarInteriorPosition;
        private DevComponents.DotNetBar.LabelItem labelItem37;
        private DevComponents.DotNetBar.ItemContainer itemContainer28;
        private DevComponents.DotNetBar.ItemContainer itemContainer49;
        private DevComponents.DotNetBar.LabelItem labelInteriorPositionX;
        private DevComponents.DotNetBar.TextBoxItem textBoxInteriorPositionX;
        private DevComponents.DotNetBar.LabelItem labelInteriorPositionMM1;
        private DevComponents.DotNetBar.ItemContainer itemContainer50;
        private DevComponents.DotNetBar.LabelItem labelInteriorPositionY;
        private DevComponents.DotNetBar.TextBoxItem textBoxInteriorPositionY;
        private DevComponents.DotNetBar.LabelItem labelInteriorPositionMM2;
        private DevComponents.DotNetBar.ItemContainer itemContainer51;
        private DevComponents.DotNetBar.LabelItem labelInteriorPositionZ;
        private DevComponents.DotNetBar.TextBoxItem textBoxInteriorPositionZ;
        private DevComponents.DotNetBar.LabelItem labelInteriorPositionMM3;
        private DevComponents.DotNetBar.LabelItem labelItem39;
        private DevComponents.DotNetBar.RibbonBar ribbonBarInteriorContent;
        private DevComponents.DotNetBar.LabelItem labelItem33;
        private DevComponents.DotNetBar.ItemContainer itemContainer41;
        private DevComponents.DotNetBar.ItemContainer itemContainer42;
        private DevComponents.DotNetBar.LabelItem labelSelectInterior;
        private DevComponents.DotNetBar.ComboBoxItem comboBoxSelectInterior;
        private DevComponents.DotNetBar.ItemContainer itemContainer43;
        private DevComponents.DotNetBar.SwitchButtonItem switchButtonInteriorVisibility;
        private DevComponents.DotNetBar.LabelItem labelItem35;
        private DevComponents.DotNetBar.ButtonItem buttonAddInterior;
        private DevComponents.DotNetBar.LabelItem labelItem48;
        private DevComponents.DotNetBar.ButtonItem buttonRemoveInterior;
        private DevComponents.DotNetBar.LabelItem labelItem65;
        private DevComponents.DotNetBar.TextBoxItem textBoxItem2;
        private DevComponents.DotNetBar.RibbonBar ribbonBarStereoskopic3D;
        private DevComponents.DotNetBar.ItemContainer itemContainer45;
        private DevComponents.DotNetBar.ButtonItem buttonOutputStereoscopicLR;
        private DevComponents.DotNetBar.ButtonItem buttonSetStereo3DMode_Color;
        private DevComponents.DotNetBar.ButtonItem buttonSetStereo3DMode_HalfColor;
        private DevComponents.DotNetBar.ButtonItem buttonSetStereo3DMode_Mono;
        private DevComponents.DotNetBar.ButtonItem buttonSetStereo3DMode_Optimized;
        private DevComponents.DotNetBar.LabelItem labelItem36;
        private DevComponents.DotNetBar.LabelItem labelItem40;
        private DevComponents.DotNetBar.LabelItem labelItem38;
        private DevComponents.DotNetBar.LabelItem labelItem55;
        private DevComponents.DotNetBar.LabelItem labelItem57;
        private DevComponents.DotNetBar.LabelItem labelItem56;
        /// <summary>
        /// Plain Windows Forms panel rather than a DotNetBar item, so it can host an ordinary child
        /// control.
        /// </summary>
        private System.Windows.Forms.Panel panel3DContent;
        public DevComponents.Editors.ComboItem comboItemSize2160x1080;
        public DevComponents.Editors.ComboItem comboItemSize2880x1440;
        private DevComponents.DotNetBar.ItemContainer itemContainer11;
        private DevComponents.DotNetBar.ItemContainer itemContainer46;
        private DevComponents.DotNetBar.ItemContainer itemContainer47;
        private DevComponents.DotNetBar.ItemContainer itemContainer48;
        private DevComponents.DotNetBar.ItemContainer itemContainer53;
        private DevComponents.DotNetBar.RibbonBar ribbonBarOutputImageDetails;
        private DevComponents.DotNetBar.LabelItem labelItem8;
        private DevComponents.DotNetBar.ItemContainer itemContainer13;
        private DevComponents.DotNetBar.ItemContainer itemContainer4;
        private DevComponents.DotNetBar.ItemContainer itemContainer18;
        private DevComponents.DotNetBar.ButtonItem buttonSelectCompanyLogo;
        private DevComponents.DotNetBar.ItemContainer itemContainer54;
        private DevComponents.DotNetBar.SwitchButtonItem switchButtonCompanyLogoOnImage;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputSettingsNameOnImage;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputImageSettings2_8;
        private DevComponents.DotNetBar.LabelItem labelItemOutputShowNameOnImage;
        private DevComponents.DotNetBar.ItemContainer itemContainerOutputImageSettings2_7;
        private DevComponents.DotNetBar.SwitchButtonItem switchButtonDescriptionOnImage;
        private DevComponents.DotNetBar.ItemContainer itemContainer55;
        private DevComponents.DotNetBar.ItemContainer itemContainer57;
        private DevComponents.DotNetBar.TextBoxItem textBoxImageDescription;
        private DevComponents.DotNetBar.LabelItem labelItem20;
        public DevComponents.Editors.ComboItem comboItem30;
        public DevComponents.Editors.ComboItem comboItem31;
        public DevComponents.Editors.ComboItem comboItem32;
        public DevComponents.Editors.ComboItem comboItem33;
        public DevComponents.Editors.ComboItem comboItem34;
        public DevComponents.Editors.ComboItem comboItem35;
        public DevComponents.Editors.ComboItem comboItem36;
        public DevComponents.Editors.ComboItem comboItem37;
        public DevComponents.Editors.ComboItem comboItem38;
        public DevComponents.Editors.ComboItem comboItem39;
        public DevComponents.Editors.ComboItem comboItem40;
        private DevComponents.DotNetBar.LabelItem labelCompanyLogo;
        /// <summary>
        /// Two more BackgroundWorkers with the same rules. Each instance can run only one operation
        /// at a time.
        /// </summary>
        private System.ComponentModel.BackgroundWorker backgroundWorkerRenderSingleCamera;
        private System.ComponentModel.BackgroundWorker backgroundWorker1;

        /// <summary>
        /// Starts false, as do the other state flags below until some method sets them.
        /// </summary>
        private bool _processInfoMessage;
        /// <summary>
        /// Starts at 0.0f until assigned.
        /// </summary>
        private float _currentHeight;
        /// <summary>
        /// A FileSystemWatcher raises its events on a thread-pool thread unless its
        /// SynchronizingObject is set, so handlers must not update controls directly. The watcher
        /// is null until it is created.
        /// </summary>
        private FileSystemWatcher _fileObserverWatcher;
        private bool _fileHasChanged;
        private bool _observerInitialized;
        /// <summary>
        /// Integer progress value, starting at 0.
        /// </summary>
        private int _progressWindowProgress;
        /// <summary>
        /// Null until an instance is assigned. Any use before then throws NullReferenceException.
        /// </summary>
        private SilentUI _progressWindow;
        private bool _showProgressWindow;
        private bool _progressWindowInitialized;
        /// <summary>
        /// Null until a path is stored. Path and File APIs throw ArgumentNullException when given
        /// null.
        /// </summary>
        private string _file;
        /// <summary>
        /// Compile-time constants fixed at 16 and 173. The compiler folds them into every
        /// expression that uses them, so they cannot change at run time.
        /// </summary>
        private const int WidthOffset = 16;
        private const int HeightOffset = 173;
        /// <summary>
        /// Benchmark state flags, all false until set.
        /// </summary>
        private bool _benchmarkIsRunning;
        private bool _sceneIsPreparedForBenchmark;
        private bool _benchmarkFinishedSuccessful;
        /// <summary>
        /// Starts at 0 before any preset is chosen.
        /// </summary>
        private int _currentPreset;
        /// <summary>
        /// These descriptive strings stay null until filled. String concatenation treats null as
        /// empty, but calling a method on one of them before it is set throws.
        /// </summary>
        private string _softwareVersion;
        private string _osVersion;
        private string _vendorCPU;
        private string _vendorGPU;
        private string _vendorHarddrive;
        private string _vendorRAM;
        /// <summary>
        /// These defaults stay at their type's default until assigned. A field of view of 0 gives a
        /// degenerate perspective projection, so it must be set before it is applied to a camera.
        /// </summary>
        private Vertex _defaultCameraPosition;
        private Vertex _defaultCameraTarget;
        private double _defaultFieldOfView;
        /// <summary>
        /// Starts false. It is a bool guard that a handler can check to tell its own programmatic
        /// changes apart from user edits.
        /// </summary>
        private bool _comboBoxCurrentCameraIsChanging;
        /// <summary>
        /// Null until a light is assigned, so code using it must check for null first.
        /// </summary>
        private LightExtension _currentSelectedLight;
        /// <summary>
        /// SharpGL scene-graph folders, which group child scene elements. Both stay null until they
        /// are created.
        /// </summary>
        private Folder _lightSourcesOutlines;
        private Folder _activeLightSourceOutline;
        /// <summary>
        /// Float compile-time constant, folded into each use.
        /// </summary>
        private const float RayLenghtLightOutline = 0.5f;
        /// <summary>
        /// Rendering-state flags, all false until set.
        /// </summary>
        private bool _previewRenderingIsRunning;
        private bool _leftImageIsRendering;
        private bool _rightImageIsRendering;
        private bool _combiningLeftAndRightImages;
        /// <summary>
        /// Both stay 0 until assigned. A Bitmap with a width or height of 0 throws
        /// ArgumentException, so they must hold positive sizes before any image is built from them.
        /// </summary>
        private int _stereoscopicWidth;
        private int _stereoscopicHeight;
        /// <summary>
        /// Compile-time constant false, so any branch on it is folded away in this build.
        /// </summary>
        private const bool OutlinePlaneOnly = false;
        /// <summary>
        /// Null until an element is selected.
        /// </summary>
        private SceneElement _currentSelectedSceneElement;
        private bool _comboBoxSelectedIndexHasChanged;
        /// <summary>
        /// Integer that starts at 0. The two flags after it start false.
        /// </summary>
        private int _mouseDownAlphaValue;
        private bool _mouseDownAlphaValueSlider;
        private bool _mouseEnteredAlphaValueSlider;

        #endregion
    }
}
