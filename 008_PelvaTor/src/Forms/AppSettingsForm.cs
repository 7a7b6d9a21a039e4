/*
 * Fills a settings dialog from the parent window's AppSettings, lets the user edit the values, and
 * writes them back into that same settings object on Save. The constructor runs
 * InitializeComponent and then InitSceneSettingsFromConfigFile, which copies each setting into a
 * control and adds read-only hardware details from the parent's OpenGL scene, WMI and the
 * registry. Colour buttons and swatch panels open shared ColorDialogs and keep the chosen colour
 * only in the panel's BackColor until Save reads it. Several combo boxes map their index to fixed
 * values, and load and save use the same tables, so item order must stay in step in both methods.
 */
#region

using System;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Management;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using DevComponents.DotNetBar.Controls;
using Microsoft.Win32;
using NLog;

#endregion

namespace PelvaTor.Forms
{
    public partial class AppSettingsForm : Form
    {
        /// <summary>
        /// Settings object taken from the parent; InitSceneSettingsFromConfigFile reads from it and
        /// ButtonSaveClick assigns every edited value into it.
        /// </summary>
        private readonly AppSettings _appSettings;
        private readonly PelvaTor _parent;
        private Logger _logger = LogManager.GetCurrentClassLogger();
        /// <summary>
        /// Folder part of the ray-tracing image path, kept with a trailing separator;
        /// ButtonSaveClick reads the text box rather than this field.
        /// </summary>
        private string _folder = "";
        /// <summary>
        /// UserMode as it was when the mode dialog was last opened; it stays empty until then, and
        /// ButtonCancelClick only restores it when it is non-empty.
        /// </summary>
        private string _previousUserMode = "";

        /// <summary>
        /// InitializeComponent must run first because the loader writes into the designer's
        /// controls.
        /// </summary>
        public AppSettingsForm(PelvaTor parent)
        {
            InitializeComponent();
            _parent = parent;
            _appSettings = _parent.AppSettings;

            // A failure while loading is logged at Debug and swallowed, so the form still opens
            // and controls after the failing step keep their designer values.
            try
            {
                InitSceneSettingsFromConfigFile();
            }
            catch (Exception)
            {
                _logger.Debug(MultiLang.ml.ml_string(583, "InitSceneSettingsFromDatabase() failed"));
            }
        }

        /// <summary>
        /// Copies each stored setting into its control in a fixed order with no guard of its own;
        /// an exception stops the rest, and both callers catch it.
        /// </summary>
        private void InitSceneSettingsFromConfigFile()
        {
            labelSettingsMode.Text = _appSettings.UserMode;
            labelSettingsSoftwareVersion.Text = System.Windows.Forms.Application.ProductVersion.ToString(CultureInfo.InstalledUICulture);
            // Shows the renderer string and OpenGL version reported by the parent's live scene, so
            // the parent's scene control must exist before this form is built.
            labelSettingsGPU.Text = _parent.SceneControlExtension.SceneControl.Scene.OpenGL.Renderer + "  |  OpenGL Version " + _parent.SceneControlExtension.SceneControl.Scene.OpenGL.Version;
            labelSettingsCPU.Text = GetProcessorID();
            labelSettingsOS.Text = GetOSName();

            //navigation
            sliderZAxisRotation.Value = Convert.ToInt16(_appSettings.MouseCameraRotationZaxisExponent);
            // Convert.ToInt16 throws OverflowException for a stored value beyond the short range,
            // which ends the load at this point.
            sliderXYAxisRotation.Value = Convert.ToInt16(_appSettings.MouseCameraRotationXYaxisExponent);
            sliderZAxisPan.Value = Convert.ToInt16(_appSettings.MouseCameraPanZaxisExponent);
            sliderXYAxisPan.Value = Convert.ToInt16(_appSettings.MouseCameraPanXYaxisExponent);
            sliderMouseWheel.Value = Convert.ToInt16(_appSettings.MouseCameraWheelExponent);

            //ray tracing
            //filename
            var pathAndName = _appSettings.RayTracingImage.Split('\\', Path.DirectorySeparatorChar);
            // The stored path is split on backslash and the platform separator, and every segment
            // but the last is rejoined with a separator: "C:\Images\render.png" yields
            // "C:\Images\".
            _folder = "";
            foreach (var s in pathAndName.Where(s => s != pathAndName.Last()))
            {
                _folder = _folder + s + Path.DirectorySeparatorChar;
            }
            textBoxSettingsDefaultApplicationPath.Text = _folder;
            // Only the text before the first dot is kept as the name, so "render.final.png" shows
            // "render"; a name with no dot is shown whole.
            var singleName = pathAndName.Last().Split('.');
            textBoxSettingsDefaultImageName.Text = singleName.First();
            //multi sampling
            comboBoxSettingsDefaultMultisamplingPreview.Items.Clear();
            // The choices are copied from the parent's multisampling combo box, and the switches
            // below assume its items are ordered 1, 2, 4, 8, 16 samples at indices 0 to 4.
            comboBoxSettingsDefaultMultisamplingRenderer.Items.Clear();
            foreach (var item in _parent.comboBoxMultisampleValue.Items)
            {
                comboBoxSettingsDefaultMultisamplingPreview.Items.Add(item);
                comboBoxSettingsDefaultMultisamplingRenderer.Items.Add(item);
            }
            // Sample count to index, e.g. 8 selects index 3; any count outside the table falls
            // back to index 0.
            switch (_appSettings.PreviewMultiSampling)
            {
                case 1:
                    comboBoxSettingsDefaultMultisamplingPreview.SelectedIndex = 0;
                    break;
                case 2:
                    comboBoxSettingsDefaultMultisamplingPreview.SelectedIndex = 1;
                    break;
                case 4:
                    comboBoxSettingsDefaultMultisamplingPreview.SelectedIndex = 2;
                    break;
                case 8:
                    comboBoxSettingsDefaultMultisamplingPreview.SelectedIndex = 3;
                    break;
                case 16:
                    comboBoxSettingsDefaultMultisamplingPreview.SelectedIndex = 4;
                    break;
                default:
                    comboBoxSettingsDefaultMultisamplingPreview.SelectedIndex = 0;
                    break;
            }
            // Same mapping as the preview table, applied to the render multisampling setting.
            switch (_appSettings.MultiSampling)
            {
                case 1:
                    comboBoxSettingsDefaultMultisamplingRenderer.SelectedIndex = 0;
                    break;
                case 2:
                    comboBoxSettingsDefaultMultisamplingRenderer.SelectedIndex = 1;
                    break;
                case 4:
                    comboBoxSettingsDefaultMultisamplingRenderer.SelectedIndex = 2;
                    break;
                case 8:
                    comboBoxSettingsDefaultMultisamplingRenderer.SelectedIndex = 3;
                    break;
                case 16:
                    comboBoxSettingsDefaultMultisamplingRenderer.SelectedIndex = 4;
                    break;
                default:
                    comboBoxSettingsDefaultMultisamplingRenderer.SelectedIndex = 0;
                    break;
            }

            //app language
            switch (_appSettings.CurrentCulture.Name)
            {
                // The designer adds the languages in the order de-DE, en-US, es-ES, fr-FR, which
                // ButtonSaveClick relies on; a culture not listed here leaves the selection
                // unchanged.
                case "de-DE":
                    comboBoxAppLanguage.SelectedItem = comboItemLanguageDe_DE;
                    break;
                case "en-US":
                    comboBoxAppLanguage.SelectedItem = comboItemLanguageEn_US;
                    break;
                case "es-ES":
                    comboBoxAppLanguage.SelectedItem = comboItemLanguageEs_ES;
                    break;
                case "fr-FR":
                    comboBoxAppLanguage.SelectedItem = comboItemLanguageFr_FR;
                    break;
            }

            //resolution
            comboBoxSettingsImageResolution.Items.Clear();
            // Resolution items are copied from the parent; ButtonSaveClick treats index 0 as "use
            // the scene control's current size".
            foreach (var item in _parent.comboBoxRenderResolution.Items)
            {
                comboBoxSettingsImageResolution.Items.Add(item);
            }
            // Fixed width and height pairs map to indices 1 to 8, e.g. 1920 by 1080 selects index
            // 6; any other pair selects index 0.
            if (_appSettings.RayTracingImageWidth == 800 && _appSettings.RayTracingImageHeight == 640)
            {
                comboBoxSettingsImageResolution.SelectedIndex = 1;
            }
            else if (_appSettings.RayTracingImageWidth == 800 && _appSettings.RayTracingImageHeight == 450)
            {
                comboBoxSettingsImageResolution.SelectedIndex = 2;
            }
            else if (_appSettings.RayTracingImageWidth == 1280 && _appSettings.RayTracingImageHeight == 1024)
            {
                comboBoxSettingsImageResolution.SelectedIndex = 3;
            }
            else
                if (_appSettings.RayTracingImageWidth == 1280 && _appSettings.RayTracingImageHeight == 720)
                {
                    comboBoxSettingsImageResolution.SelectedIndex = 4;
                }
            else if (_appSettings.RayTracingImageWidth == 1920 && _appSettings.RayTracingImageHeight == 1440)
            {
                comboBoxSettingsImageResolution.SelectedIndex = 5;
            }
            else
                if (_appSettings.RayTracingImageWidth == 1920 && _appSettings.RayTracingImageHeight == 1080)
                {
                    comboBoxSettingsImageResolution.SelectedIndex = 6;
                }
            else
                    if (_appSettings.RayTracingImageWidth == 3840 && _appSettings.RayTracingImageHeight == 2880)
                    {
                        comboBoxSettingsImageResolution.SelectedIndex = 7;
                    }
            else
                        if (_appSettings.RayTracingImageWidth == 3840 && _appSettings.RayTracingImageHeight == 2160)
                        {
                            comboBoxSettingsImageResolution.SelectedIndex = 8;
                        }
                        else
                        {
                            comboBoxSettingsImageResolution.SelectedIndex = 0;
                        }

            // The swatch panels carry the colours; the colour handlers only change these
            // BackColors and ButtonSaveClick copies them back.
            sliderAmbientIntensity.Value = _appSettings.AmbientIntensity;
            panelBackColorOpenGL.BackColor = _appSettings.OpenGLBackColor;
            panelLineColorOpenGL.BackColor = _appSettings.OpenGLLineColor;
            panelBackColorRayTracing.BackColor = _appSettings.RayTracingBackColor;

            //VR
            textBoxVRCameraDistance.Text = _appSettings.VRCameraDistance.ToString(CultureInfo.InstalledUICulture);
            // Formatted with the installed UI culture, while ButtonSaveClick parses these boxes
            // with TryParse, which uses the current thread culture.
            textBoxVRDistorsion.Text = _appSettings.CardboardLenseCurvature.ToString(CultureInfo.InstalledUICulture);
            //text on image
            textBoxFontSize.Text = _appSettings.SceneSettings.TextOnImageFont.Size.ToString(_appSettings.CurrentCulture);
            // A Pen built from the stored text brush exposes that brush's colour through Pen.Color
            // for the swatch.
            var pen = new Pen(_appSettings.SceneSettings.TextOnImageColor);
            panelFontColor.BackColor = pen.Color;
        }

        /// <summary>
        /// Returns an empty string when the key cannot be opened or any exception occurs, e.g. a
        /// non-string value failing the cast; an absent value name passes on GetValue's null.
        /// </summary>
        private static string HKLM_GetString(string path, string key)
        {
            try
            {
                var rk = Registry.LocalMachine.OpenSubKey(path);
                if (rk == null) return string.Empty;
                else
                {
                    return (string)rk.GetValue(key);
                }
            }
            catch (Exception ex)
            {
                LogManager.GetCurrentClassLogger().Debug(ex, MultiLang.ml.ml_string(584, "AppSettingsForm.cs | HKLM_GetString() failed to get value from windows registry"));
                return string.Empty;
            }
        }

        /// <summary>
        /// Combines the registry product name and service-pack string, adding "Microsoft " when the
        /// name lacks it: "Windows 10 Pro" with an empty CSDVersion gives "Microsoft Windows 10
        /// Pro".
        /// </summary>
        public static string GetOSName()
        {
            try
            {
                string ProductName = HKLM_GetString("SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion", "ProductName");
                var CSDVersion = HKLM_GetString("SOFTWARE\\Microsoft\\Windows NT\\CurrentVersion", "CSDVersion");
                // An empty product name makes the method fall through to an empty result; any
                // exception while building the text is logged and also gives an empty string.
                if (ProductName != "")
                {
                    return (ProductName.StartsWith("Microsoft") ? "" : "Microsoft ") + ProductName + (CSDVersion != "" ? " " + CSDVersion : "");
                }
            }
            catch (Exception ex)
            {
                LogManager.GetCurrentClassLogger().Debug(ex, MultiLang.ml.ml_string(516, "OS name cannot not be updated by using Windows registry key"));
                return string.Empty;
            }
            return string.Empty;
        }

        /// <summary>
        /// Asks WMI for Win32_Processor instances and returns the Name of the first one; no
        /// instances or any exception give the localized "Unknown".
        /// </summary>
        public static string GetProcessorID()
        {
            try
            {
                ManagementClass mc = new ManagementClass("Win32_Processor");
                foreach (var mo in mc.GetInstances().Cast<ManagementObject>())
                {
                    return mo.Properties["Name"].Value.ToString();
                }
            }
            catch (Exception ex)
            {
                LogManager.GetCurrentClassLogger().Debug(ex, MultiLang.ml.ml_string(585, "AppSettingsForm.cs | GetProcessorID() failed to get value from windows registry"));
                return MultiLang.ml.ml_string(158, "Unknown");
            }
            return MultiLang.ml.ml_string(158, "Unknown");
        }

        /// <summary>
        /// driveName must equal DriveInfo.Name exactly, e.g. "C:\"; a drive that is not ready
        /// throws while reading its space, which is caught and reported as not found.
        /// </summary>
        public static string GetHarddiskInformation(string driveName)
        {
            try
            {
                var allDrives = DriveInfo.GetDrives();
                foreach (DriveInfo d in allDrives)
                {
                    if (d.Name.Equals(driveName))
                    {
                        double percentageAvailable = 0;
                        var totalFreeSpaceDouble = Convert.ToDouble(d.TotalFreeSpace);
                        percentageAvailable = d.TotalSize;

                        // Free space as a floored percentage of total size: 50 GB free of 200 GB
                        // gives 25, so the text reads "C:\ (25% free space) | drive type: Fixed".
                        var percentage = (int)Math.Floor(totalFreeSpaceDouble / percentageAvailable * 100);
                        return driveName + "" + " (" + percentage + MultiLang.ml.ml_string(388, "% free space) | drive type: ") + "" + d.DriveType;
                    }
                }
            }
            catch (Exception ex)
            {
                LogManager.GetCurrentClassLogger().Debug(ex, MultiLang.ml.ml_string(586, "AppSettingsForm.cs | GetHarddiskInformation() failed to get value from windows registry"));
                return MultiLang.ml.ml_string(389, "Harddrive not found");
            }
            return MultiLang.ml.ml_string(389, "Harddrive not found");
        }

        /// <summary>
        /// Available memory comes from the "Available MBytes" performance counter and total memory
        /// from the first Win32_ComputerSystem result; no result or any exception give the
        /// localized fallback text.
        /// </summary>
        public static string GetRAMInformation()
        {
            try
            {
                using (var pcRam = new PerformanceCounter("Memory", "Available MBytes"))
                {
                    var availMem = pcRam.NextValue();

                    //Win32_ComputerSystem WMI class
                    using (var mc = new ManagementObjectSearcher("Select * From Win32_ComputerSystem"))
                    using (var results = mc.Get())
                    {
                        foreach (var o in results)
                        {
                            var mo = (ManagementObject)o;
                            double ram = Convert.ToDouble(mo["TotalPhysicalMemory"]);
                            // Total bytes are divided by 1024 three times and rounded, and
                            // available megabytes by 1024 with up to two decimals: 17179869184
                            // bytes and 5000 MB give "16GB (total) | 4.88GB (available)".
                            return ((int)Math.Round((ram / 1024 / 1024 / 1024)) + MultiLang.ml.ml_string(390, "GB (total) | ") + string.Format("{0:0.##}", (availMem / 1024)) + MultiLang.ml.ml_string(391, "GB (available)"));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LogManager.GetCurrentClassLogger().Debug(ex, MultiLang.ml.ml_string(587, "AppSettingsForm.cs | GetRAMInformation() failed to get value from windows registry"));
                return MultiLang.ml.ml_string(392, "No RAM information received");
            }
            return MultiLang.ml.ml_string(392, "No RAM information received");
        }

        #region eventHandler

        /// <summary>
        /// Each navigation slider shows its own value as its text, formatted with the installed UI
        /// culture.
        /// </summary>
        private void SliderZAxisRotationValueChanged(object sender, EventArgs e)
        {
            sliderZAxisRotation.Text = sliderZAxisRotation.Value.ToString(CultureInfo.InstalledUICulture);
        }

        private void SliderXYAxisRotationValueChanged(object sender, EventArgs e)
        {
            sliderXYAxisRotation.Text = sliderXYAxisRotation.Value.ToString(CultureInfo.InstalledUICulture);
        }

        private void SliderZAxisPanValueChanged(object sender, EventArgs e)
        {
            sliderZAxisPan.Text = sliderZAxisPan.Value.ToString(CultureInfo.InstalledUICulture);
        }

        private void SliderXYAxisPanValueChanged(object sender, EventArgs e)
        {
            sliderXYAxisPan.Text = sliderXYAxisPan.Value.ToString(CultureInfo.InstalledUICulture);
        }

        private void SliderMouseWheelValueChanged(object sender, EventArgs e)
        {
            sliderMouseWheel.Text = sliderMouseWheel.Value.ToString(CultureInfo.InstalledUICulture);
        }

        private void ButtonSelectFolderClick(object sender, EventArgs e)
        {
            // The dialog always starts at C:\ rather than the current folder; closing it without
            // OK leaves both _folder and the text box unchanged.
            var browser = new FolderBrowserDialog
            {
                Description = MultiLang.ml.ml_string(296, "Open Folder"),
                SelectedPath = @"C:\"
            };
            if (browser.ShowDialog(this) != DialogResult.OK) return;
            // A separator is appended so the image name can be concatenated directly on save.
            _folder = browser.SelectedPath + Path.DirectorySeparatorChar;
            textBoxSettingsDefaultApplicationPath.Text = _folder;
        }

        /// <summary>
        /// Asks the settings object to restore its previous version and then reloads every control
        /// from it, so unsaved edits in the form are replaced; a reload failure is logged at Info.
        /// </summary>
        private void ButtonResetClick(object sender, EventArgs e)
        {
            _appSettings.DatabaseRestorePreviousVersion();
            try
            {
                InitSceneSettingsFromConfigFile();
            }
            catch (Exception)
            {
                _logger.Info(MultiLang.ml.ml_string(583, "InitSceneSettingsFromDatabase() failed"));
            }
        }

        /// <summary>
        /// Nothing from the controls is written back here; only UserMode is reverted, because the
        /// mode dialog receives _appSettings and may already have changed it.
        /// </summary>
        private void ButtonCancelClick(object sender, EventArgs e)
        {
            if (!string.IsNullOrEmpty(_previousUserMode))
                _appSettings.UserMode = _previousUserMode;
            Close();
        }

        private void ButtonSaveClick(object sender, EventArgs e)
        {
            short vrCameraDistance;
            double vrDistorsion;
            double fontSize;
            // All three numbers are checked before any setting is written: "40000" fails the short
            // parse, "0" and "NaN" fail the positive test, and "1e40" parses as a double but
            // becomes infinite as a float.
            if (!short.TryParse(textBoxVRCameraDistance.Text, out vrCameraDistance) || !double.TryParse(textBoxVRDistorsion.Text, out vrDistorsion) || !double.TryParse(textBoxFontSize.Text, out fontSize) || !(fontSize > 0) || float.IsInfinity((float)fontSize))
            {
                // On invalid input the method returns with the form still open and no setting
                // changed.
                System.Windows.Forms.MessageBox.Show("Please enter valid numbers for the VR and font size values.");
                return;
            }
            //Navigation
            _appSettings.MouseCameraRotationZaxisExponent = sliderZAxisRotation.Value;
            // Slider values are stored as they are, within the designer range of 20 to 2000.
            _appSettings.MouseCameraRotationXYaxisExponent = sliderXYAxisRotation.Value;
            _appSettings.MouseCameraPanZaxisExponent = sliderZAxisPan.Value;
            _appSettings.MouseCameraPanXYaxisExponent = sliderXYAxisPan.Value;
            _appSettings.MouseCameraWheelExponent = sliderMouseWheel.Value;

            //RayTracing
            // Image paths are built by concatenating folder and name, so a typed folder gets a
            // trailing path separator where it has none.
            var folder = textBoxSettingsDefaultApplicationPath.Text;
            // A typed folder gets a separator appended unless it already ends in one, so "D:\out"
            // becomes "D:\out\"; an empty folder stays empty and the path becomes just the name.
            if (folder != string.Empty && !folder.EndsWith("\\") && !folder.EndsWith(Path.DirectorySeparatorChar.ToString()))
                folder = folder + Path.DirectorySeparatorChar;
            // The full path is folder plus name plus "." plus the stored format, e.g. "D:\out\"
            // and "scene" give "D:\out\scene." followed by RayTracingImageFormat.
            _appSettings.RayTracingImage = folder + textBoxSettingsDefaultImageName.Text + "." + _appSettings.RayTracingImageFormat;
            // Inverse of the load table; index 0, and also -1 when nothing is selected, take the
            // parent's current scene control size.
            switch (comboBoxSettingsImageResolution.SelectedIndex)
            {
                case 0:
                    _appSettings.RayTracingImageWidth = _parent.SceneControlExtension.Width;
                    _appSettings.RayTracingImageHeight = _parent.SceneControlExtension.Height;
                    break;
                case 1:
                    _appSettings.RayTracingImageWidth = 800;
                    _appSettings.RayTracingImageHeight = 640;
                    break;
                case 2:
                    _appSettings.RayTracingImageWidth = 800;
                    _appSettings.RayTracingImageHeight = 450;
                    break;
                case 3:
                    _appSettings.RayTracingImageWidth = 1280;
                    _appSettings.RayTracingImageHeight = 1024;
                    break;
                case 4:
                    _appSettings.RayTracingImageWidth = 1280;
                    _appSettings.RayTracingImageHeight = 720;
                    break;
                case 5:
                    _appSettings.RayTracingImageWidth = 1920;
                    _appSettings.RayTracingImageHeight = 1440;
                    break;
                case 6:
                    _appSettings.RayTracingImageWidth = 1920;
                    _appSettings.RayTracingImageHeight = 1080;
                    break;
                case 7:
                    _appSettings.RayTracingImageWidth = 3840;
                    _appSettings.RayTracingImageHeight = 2880;
                    break;
                case 8:
                    _appSettings.RayTracingImageWidth = 3840;
                    _appSettings.RayTracingImageHeight = 2160;
                    break;
                default:
                    _appSettings.RayTracingImageWidth = _parent.SceneControlExtension.Width;
                    _appSettings.RayTracingImageHeight = _parent.SceneControlExtension.Height;
                    break;
            }
            // Index to sample count, the inverse of the load switch: index 3 stores 8, and -1
            // falls back to 1.
            switch (comboBoxSettingsDefaultMultisamplingPreview.SelectedIndex)
            {
                case 0:
                    _appSettings.PreviewMultiSampling = 1;
                    break;
                case 1:
                    _appSettings.PreviewMultiSampling = 2;
                    break;
                case 2:
                    _appSettings.PreviewMultiSampling = 4;
                    break;
                case 3:
                    _appSettings.PreviewMultiSampling = 8;
                    break;
                case 4:
                    _appSettings.PreviewMultiSampling = 16;
                    break;
                default:
                    _appSettings.PreviewMultiSampling = 1;
                    break;
            }
            switch (comboBoxSettingsDefaultMultisamplingRenderer.SelectedIndex)
            {
                case 0:
                    _appSettings.MultiSampling = 1;
                    break;
                case 1:
                    _appSettings.MultiSampling = 2;
                    break;
                case 2:
                    _appSettings.MultiSampling = 4;
                    break;
                case 3:
                    _appSettings.MultiSampling = 8;
                    break;
                case 4:
                    _appSettings.MultiSampling = 16;
                    break;
                default:
                    _appSettings.MultiSampling = 1;
                    break;
            }
            // Indices follow the designer's item order; no selection stores en-US.
            switch (comboBoxAppLanguage.SelectedIndex)
            {
                case 0:
                    _appSettings.CurrentCulture = CultureInfo.CreateSpecificCulture("de-DE");
                    break;
                case 1:
                    _appSettings.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US");
                    break;
                case 2:
                    _appSettings.CurrentCulture = CultureInfo.CreateSpecificCulture("es-ES");
                    break;
                case 3:
                    _appSettings.CurrentCulture = CultureInfo.CreateSpecificCulture("fr-FR");
                    break;
                default:
                    _appSettings.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US");
                    break;
            }
            _appSettings.AmbientIntensity = sliderAmbientIntensity.Value;
            // Stored with the same separator handling used for RayTracingImage above.
            _appSettings.RayTracingImageFolder = folder;
            _appSettings.RayTracingImageName = textBoxSettingsDefaultImageName.Text;
            _appSettings.RayTracingBackColor = panelBackColorRayTracing.BackColor;
            _appSettings.OpenGLBackColor = panelBackColorOpenGL.BackColor;
            _appSettings.OpenGLLineColor = panelLineColorOpenGL.BackColor;

            //VR
            _appSettings.VRCameraDistance = vrCameraDistance;
            _appSettings.CardboardLenseCurvature = (float)vrDistorsion;

            //TextOnImage
            _appSettings.SceneSettings.TextOnImageColor = new SolidBrush(panelFontColor.BackColor);
            // Keeps the existing font's name and style and changes only its size, narrowed to
            // float after the finite check above.
            _appSettings.SceneSettings.TextOnImageFont = new Font(_appSettings.SceneSettings.TextOnImageFont.Name, (float)fontSize, _appSettings.SceneSettings.TextOnImageFont.Style);

            // The message box and the update run in one try, so an exception thrown by either one
            // is caught and logged.
            try
            {
                // With the defaults in use the message is shown, but the update is still attempted.
                // The values assigned above stay in memory either way.
                if (_appSettings.UsingDefaultValues)
                {
                    System.Windows.Forms.MessageBox.Show(MultiLang.ml.ml_string(618, "Settings cannot be stored. There is no config file  available. Settings can be used until application restarts."));
                }
                _appSettings.UpdateAppSettingsInDatabase();
            }
            catch (Exception exception)
            {
                // A failed update is logged twice, once at Info without details and once at Debug
                // with the exception.
                _logger.Info(MultiLang.ml.ml_string(619, "Updating config file failed"));
                _logger.Debug(exception, MultiLang.ml.ml_string(619, "Updating config file failed"));
            }
            // The form closes whether or not the update succeeded.
            Close();
        }

        private void sliderAmbientIntensity_ValueChanged(object sender, EventArgs e)
        {
            // Unlike the navigation sliders, this text uses the invariant culture.
            sliderAmbientIntensity.Text = sliderAmbientIntensity.Value.ToString(CultureInfo.InvariantCulture);
        }

        #endregion eventHandler

        /// <summary>
        /// The mode dialog is shown modeless, so Show returns at once; the current mode is saved
        /// first so ButtonCancelClick can restore it and the Disposed handler can detect a change.
        /// </summary>
        private void buttonChangeMode_Click(object sender, EventArgs e)
        {
            var changeUserMode = new ChangeUserModeForm(_appSettings);
            _previousUserMode = _appSettings.UserMode;
            changeUserMode.Disposed += ChangeUserModeForm_Disposed;
            changeUserMode.Show();
        }

        private void ChangeUserModeForm_Disposed(object sender, System.EventArgs e)
        {
            // The mode label is refreshed only when the mode dialog left a UserMode different from
            // the one saved before it opened.
            if (_appSettings.UserMode.Equals(_previousUserMode)) return;
            labelSettingsMode.Text = _appSettings.UserMode;
        }

        private void buttonChangeBackColorRayTracing_Click(object sender, EventArgs e)
        {
            // The panel takes the dialog's colour only when it is closed with OK.
            if (colorDialog.ShowDialog() != DialogResult.OK) return;
            panelBackColorRayTracing.BackColor = colorDialog.Color;
        }

        /// <summary>
        /// Both background swatches share colorDialog, which keeps its Color between calls, so it
        /// opens on the colour picked last in either handler.
        /// </summary>
        private void buttonChangeBackColorOpenGL_Click(object sender, EventArgs e)
        {
            if (colorDialog.ShowDialog() != DialogResult.OK) return;
            panelBackColorOpenGL.BackColor = colorDialog.Color;
        }

        /// <summary>
        /// The line colour and text colour swatches share colorDialogLine in the same way.
        /// </summary>
        private void buttonChangeLineColorOpenGL_Click(object sender, EventArgs e)
        {
            if (colorDialogLine.ShowDialog() != DialogResult.OK) return;
            panelLineColorOpenGL.BackColor = colorDialogLine.Color;
        }

        private void buttonChangeFontColorOpenGL_Click(object sender, EventArgs e)
        {
            if (colorDialogLine.ShowDialog() != DialogResult.OK) return;
            panelFontColor.BackColor = colorDialogLine.Color;
        }

        /// <summary>
        /// Clicking a swatch does the same as its button: the colour changes only when the dialog
        /// closes with OK.
        /// </summary>
        private void panelBackColorRayTracing_Click(object sender, EventArgs e)
        {
            if (colorDialog.ShowDialog() != DialogResult.OK) return;
            panelBackColorRayTracing.BackColor = colorDialog.Color;
        }

        private void panelBackColorOpenGL_Click(object sender, EventArgs e)
        {
            if (colorDialog.ShowDialog() != DialogResult.OK) return;
            panelBackColorOpenGL.BackColor = colorDialog.Color;
        }

        private void panelLineColorOpenGL_Click(object sender, EventArgs e)
        {
            if (colorDialogLine.ShowDialog() != DialogResult.OK) return;
            panelLineColorOpenGL.BackColor = colorDialogLine.Color;
        }
    }
}
