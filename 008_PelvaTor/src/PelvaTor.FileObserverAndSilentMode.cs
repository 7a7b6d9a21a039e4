/*
 * Shows status messages in a footer panel while rendering to file, reloads a watched scene file
 * when it changes, and runs a windowless render of one scene file. A timer-driven footer turns the
 * ray tracer's row progress into percentages, and info messages hide themselves after a set time.
 * In watch mode, the FileSystemWatcher handler only raises _fileHasChanged, and timerFileObserver
 * calls LoadObservedFile on the form's side. On reloads, that load keeps the previous cameras and
 * light settings in place of the file's. In silent mode, a BackgroundWorker loads the scene, ray
 * traces it, and sets a registry flag; a timer mirrors its progress fields into a SilentUI window,
 * and completion exits the application.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using SceneControlExtension;
using SharpGL;
using System.IO;
using System.Diagnostics;
using System.ComponentModel;
using System.Drawing;
using NLog;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Assets;
using SharpGL.SceneGraph.Cameras;
using SharpGL.SceneGraph.Core;
using SharpGL.SceneGraph.Lighting;
using SharpGL.SceneGraph.Primitives;
using SharpGL.Serialization;
using Button = System.Windows.Forms.Button;
using PelvaTor.Forms;
using ButtonItem = DevComponents.DotNetBar.ButtonItem;
using LabelItem = DevComponents.DotNetBar.LabelItem;
using LabelX = DevComponents.DotNetBar.LabelX;
using SliderItem = DevComponents.DotNetBar.SliderItem;
using TextBoxItem = DevComponents.DotNetBar.TextBoxItem;
using CoreExtension.LightingExtension;
using CoreExtension.PrimitivesExtension;
using Microsoft.Win32;
using MultiLang;

namespace PelvaTor
{
    public partial class PelvaTor : Form
    {
        #region GUI
        #region timer for footer messages while render to file
        /// <summary>
        /// Shows an orange status message and starts the footer timer, which then adds file name
        /// and percentage to it. Clearing _processInfoMessage means the tick never hides this
        /// message on a timeout; it stays until rendering ends or InvisibleFooterPanel is called.
        /// The Update calls repaint the label and panel at once, so the text is visible even while
        /// the calling code keeps running without returning to the message loop.
        /// </summary>
        private void ProcessMessageOnFooterPanel(string message)
        {
            _currentFooterMessage = message;
            labelFooterMessage.Text = _currentFooterMessage;
            panelMessagingArea.Visible = true;
            panelMessagingArea.BackColor = Color.Orange;
            labelFooterMessage.Update();
            panelMessagingArea.Update();
            timerFooterProgressUpdate.Enabled = true;
            _processInfoMessage = false;
        }

        /// <summary>
        /// Shows a light blue info message and records when it appeared. The footer tick hides it
        /// once _showInfoMessage has elapsed since _showInfoMessageTimestamp, unless rendering is
        /// running, since that branch is checked first.
        /// </summary>
        private void ProcessInfoMessageOnFooterPanel(string message)
        {
            _showInfoMessageTimestamp = DateTime.Now;
            _processInfoMessage = true;
            _currentFooterMessage = message;
            labelFooterMessage.Text = _currentFooterMessage;
            panelMessagingArea.Visible = true;
            panelMessagingArea.BackColor = Color.LightSkyBlue;
            labelFooterMessage.Update();
            panelMessagingArea.Update();
            timerFooterProgressUpdate.Enabled = true;
        }

        /// <summary>
        /// Hides the panel and stops the footer timer, so no tick can show or rewrite the text
        /// afterwards.
        /// </summary>
        private void InvisibleFooterPanel()
        {
            panelMessagingArea.Visible = false;
            panelMessagingArea.Update();
            timerFooterProgressUpdate.Enabled = false;
        }

        /// <summary>
        /// The branches are checked in order, so a running ray trace with a non-negative progress
        /// always takes precedence over combining, info timeouts and the benchmark check.
        /// </summary>
        private void timerFooterProgressUpdate_Tick(object sender, EventArgs e)
        {
            if (SceneControlExtension.SceneRenderingIsRunning && SceneControlExtension.RayTracingProgress >= 0)
            {
                // RayTracingProgress is divided by one percent of _currentHeight, giving finished
                // rows as a percentage. Example: a height of 800 gives a divisor of 8, so 400
                // finished rows show as 50%.
                var progress = ((float) SceneControlExtension.RayTracingProgress) / (_currentHeight / 100);
                // Values above 100 are clamped, and the panel is hidden in the same tick, although
                // the text below is still written.
                if (progress > 100)
                {
                    progress = 100;
                    InvisibleFooterPanel();
                }
                // Applies only when all cameras are rendered and the footer still shows the
                // localized ray-tracing message. The label then names the current camera and its
                // 1-based position among the combo box items. Example: the third of five cameras
                // shows "3 / 5". A name that is not in the list gives IndexOf -1 and so shows 0.
                if (switchButtonRenderAllCameras.Value && _currentFooterMessage == ml.ml_string(169, "Ray Tracing to File is running"))
                {
                    var currentCam = SceneControlExtension.SceneControl.Scene.CurrentCamera.Name;
                    var numberCams = comboBoxCameras.Items.Count;
                    labelFooterMessage.Text = _currentFooterMessage + ": " + textBoxFilename.Text + currentCam + "." + AppSettings.RayTracingImageFormat + " (" +
                                              Convert.ToInt16(progress) + "%)  " +
                                              (comboBoxCameras.Items.Cast<object>().Select(i => i.ToString()).ToList().IndexOf(currentCam) + 1) + " / " + numberCams;
                }
                else if (_leftImageIsRendering)
                {
                    // The left image of a pair fills the first half of the bar. Example: 40% of
                    // its rows shows as 20%.
                    labelFooterMessage.Text = _currentFooterMessage + ": " + textBoxFilename.Text + "." + AppSettings.RayTracingImageFormat + " (" +
                                              Convert.ToInt16(progress * 0.5) + "%)";
                }
                else if (_rightImageIsRendering)
                {
                    // The right image fills the second half. Example: 40% of its rows shows as 50
                    // + 20 = 70%.
                    labelFooterMessage.Text = _currentFooterMessage + ": " + textBoxFilename.Text + "." + AppSettings.RayTracingImageFormat + " (" +
                                              Convert.ToInt16(50 + progress * 0.5) + "%)";
                }
                else
                {
                    labelFooterMessage.Text = _currentFooterMessage + ": " + textBoxFilename.Text + "." + AppSettings.RayTracingImageFormat + " (" +
                                              Convert.ToInt16(progress) + "%)";
                }
            }
            else if (_combiningLeftAndRightImages)
            {
                // Combining has no progress value, so only a fixed suffix is shown.
                labelFooterMessage.Text = _currentFooterMessage + " - Combining left and right image";
            }
            else if (_processInfoMessage)
            {
                // Returns early until the info message has been visible for _showInfoMessage, then
                // hides the panel and clears the flag.
                if (DateTime.Now - _showInfoMessageTimestamp < _showInfoMessage) return;
                panelMessagingArea.Visible = true;
                panelMessagingArea.Update();
                _processInfoMessage = false;
                InvisibleFooterPanel();
            }
            else if (!SceneControlExtension.SceneRenderingIsRunning && SceneControlExtension.RayTracingProgress >= 0 && !_combiningLeftAndRightImages && !_processInfoMessage && !_benchmarkIsRunning)
            {
                // Rendering has stopped and no other job is active, so the footer is no longer
                // needed.
                InvisibleFooterPanel();
            }
            else if (_benchmarkIsRunning)
            {
                // Reached when no ray trace with non-negative progress is running and the
                // benchmark flag is set. It is treated as a completed benchmark and stopped.
                _benchmarkFinishedSuccessful = true;
                StopBenchmark();
            }
        }
        #endregion
        #endregion

        #region Watching External File
        /// <summary>
        /// Watch-mode constructor. It runs the shared constructor, stores the watched path and
        /// starts the observer. The first load is not done here; it happens on the first
        /// timerFileObserver tick, because InitFileObserver raises _fileHasChanged.
        /// </summary>
        public PelvaTor(string observedFile, int openglWidth, int openglHeight)
            : this(false)
        {
            _observedFile = observedFile;
            SceneControlExtension.Dock = DockStyle.Fill;
            InitFileObserver();
            // anfangs soll die Datei geladen werden
            _logger.Debug("FileObserver initialized");
        }

        private void InitFileObserver()
        {
            // One watcher instance is kept in the field, and its Changed handler only sets a flag.
            _fileObserverWatcher = new FileSystemWatcher();

            // A bare file name has an empty directory. It is then watched in the working
            // directory, which is where the relative path is resolved when the file is loaded.
            var folder = Path.GetDirectoryName(_observedFile);
            string filename;
            if (folder == string.Empty)
            {
                folder = Directory.GetCurrentDirectory();
                filename = _observedFile;
            }
            else
            {
                // With a directory part, the watcher watches that directory and filters on the
                // bare name.
                filename = Path.GetFileName(_observedFile);
            }

            _fileObserverWatcher.Path = folder;
            // Only last-write changes are reported, and only the Changed event is subscribed to.
            _fileObserverWatcher.NotifyFilter = NotifyFilters.LastWrite;
            // The filter is the exact file name, so other files in the same folder do not trigger
            // a reload.
            _fileObserverWatcher.Filter = filename;
            _fileObserverWatcher.Changed += _fileObserverWatcher_Changed;
            _fileObserverWatcher.EnableRaisingEvents = true;

            // Set to True to load Scene on Startup
            _fileHasChanged = true;
            // Marks that later loads may restore cameras and lights. Together with
            // _observerFirstRun, which LoadObservedFile clears after every load, this separates
            // the first load from reloads.
            _observerInitialized = true;
            // The timer polls _fileHasChanged, so loading runs in the timer's context rather than
            // on the watcher's event thread.
            timerFileObserver.Enabled = true;
        }

        /// <summary>
        /// No SynchronizingObject is set, so this runs on a thread-pool thread. It only sets the
        /// flag. Several Changed events from one save merge into a single pending reload.
        /// </summary>
        private void _fileObserverWatcher_Changed(object source, FileSystemEventArgs e)
        {
            try
            {
                _fileObserverWatcher.EnableRaisingEvents = false;
                _fileHasChanged = true;
            }
            finally
            {
                _fileObserverWatcher.EnableRaisingEvents = true;
            }
        }

        private void LoadObservedFile()
        {
            // Writes status "3" to the registry for the whole load; the finally block writes "2"
            // whether the load succeeded or failed.
            UpdateAppStatusWindowsRegistry("3");
            // Cleared before loading, so a broken file is not reloaded on every tick.
            // The flag is only set again by the next change event, even one during this load.
            _fileHasChanged = false;
            try
            {
                _sceneIsLoading = true;
                ProcessMessageOnFooterPanel(ml.ml_string(160, "File Observer is updating"));
                // Polls once per second until the file can be opened exclusively or
                // _fileUnlockWaitTime seconds have passed. The counter grows by 1000 / 1000 = 1
                // per round. Example: a wait time of 5 allows five sleeps, then the load is tried
                // anyway. fileUnlock ends up true only when the wait timed out.
                int fileUnlockSecondsPassed = 0;
                int fileUnlockRequestIntervallMillisec = 1000;
                bool fileUnlock = false;
                while (IsFileLocked(new FileInfo(_observedFile)))
                {
                    if (fileUnlockSecondsPassed >= _fileUnlockWaitTime)
                    {
                        ProcessMessageOnFooterPanel(ml.ml_string(161, "File Observer is updating (File is locked)"));
                        fileUnlock = true;
                        break;

                    }
                    ProcessMessageOnFooterPanel(ml.ml_string(161, "File Observer is updating (File is locked)"));
                    System.Threading.Thread.Sleep(fileUnlockRequestIntervallMillisec);
                    fileUnlockSecondsPassed += fileUnlockRequestIntervallMillisec / 1000;
                }
                // The "unlocked" message replaces the "locked" one only when the wait ended
                // because the file became free.
                if (!fileUnlock)
                {
                    ProcessMessageOnFooterPanel(ml.ml_string(162, "File Observer is updating (File is unlocked)"));
                }
                // These folders hold snapshots of the current cameras and lights, taken before the
                // scene container is replaced.
                var folderTemp = new Folder();
                var folderLights = new Folder();
                // Snapshots are taken only on reloads, because the first load must use the file's
                // own cameras.
                if (_observerInitialized && !_observerFirstRun)
                {
                    foreach (Folder folder in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<Folder>())
                    {
                        // Cameras are copied only while a current camera exists. Each becomes a
                        // fresh LookAtCamera with its own Vertex instances for position and
                        // target, so the snapshot shares no position objects with the scene that
                        // is cleared below.
                        if (folder.Name == "Scene Cameras" && SceneControlExtension.SceneControl.Scene.CurrentCamera != null)
                        {
                            foreach (SceneElement sceneElement in folder.Children)
                            {
                                LookAtCamera currentCam = sceneElement as LookAtCamera;
                                if (currentCam != null)
                                {
                                    var newCam = new LookAtCamera();
                                    {
                                        // Copy important cam properties for our camera 2 here
                                        newCam.FieldOfView = currentCam.FieldOfView;
                                        newCam.Far = currentCam.Far;
                                        newCam.IsEnabled = currentCam.IsEnabled;
                                        newCam.Name = currentCam.Name;
                                        newCam.Near = currentCam.Near;
                                        newCam.Position = new Vertex(currentCam.Position.X, currentCam.Position.Y, currentCam.Position.Z);
                                        newCam.Target = new Vertex(currentCam.Target.X, currentCam.Target.Y, currentCam.Target.Z);
                                    }
                                    LookAtCamera camero = newCam;
                                    folderTemp.AddChild(camero);
                                }
                            }
                        }
                        else if (folder.Name == "Scene Lights")
                        {
                            foreach (SceneElement sceneElement in folder.Children)
                            {
                                // For lights, only position, enabled state, shadow flag and
                                // intensity are kept. All other light properties come from the
                                // newly loaded file.
                                if (sceneElement is LightExtension)
                                {
                                    LightExtension currentLight = sceneElement as LightExtension;
                                    LightExtension newLight = new LightExtension
                                    {
                                        Position =
                                            new Vertex(currentLight.Position.X, currentLight.Position.Y,
                                                currentLight.Position.Z)
                                    };
                                    newLight.IsEnabled = currentLight.IsEnabled;
                                    newLight.ResultsShadow = currentLight.ResultsShadow;
                                    newLight.Intensity = currentLight.Intensity;
                                    LightExtension light = newLight;
                                    folderLights.AddChild(light);
                                }
                            }
                        }
                    }
                }


                // The file is parsed before anything is cleared, so if parsing throws, the catch
                // runs while the previous scene container is still in place.
                var scene = SerializationEngine.Instance.LoadScene(_observedFile);
                SceneControlExtension.SceneControl.Scene.RenderBoundingVolumes = false;
                // The old container's children are cleared first, then the container is replaced
                // by the one from the file.
                SceneControlExtension.SceneControl.Scene.SceneContainer.Children.Clear();
                SceneControlExtension.SceneControl.Scene.SceneContainer = scene.SceneContainer;
                InitSceneElement();

                // Default Texturepath from Windows Registry
                var regestry = Registry.CurrentUser.CreateSubKey("Software\\3DGENERATOR");
                // Without the value (a key just created by PelvaTor's own start) the folder is
                // ".", so relative texture paths stay as the file wrote them.
                string texturePath;
                try
                {
                    // Read under try/finally, so the key is closed even if reading the value
                    // throws.
                    texturePath = regestry.GetValue("TexturPfad", ".").ToString();
                }
                finally
                {
                    regestry.Close();
                }

                // change incomplete .\ texture path to full default texture paths
                foreach (SceneElement element in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse())
                {
                    PolygonContainer polyCont = element as PolygonContainer;
                    if (polyCont != null)
                    {
                        foreach (PolygonExtension polygon in polyCont.Polygons)
                        {
                            // A path of exactly ".bmp" is left as it is. Any other path starting
                            // with "." has that dot replaced by the registry folder. Example:
                            // ".\wood.jpg" with folder "C:\Tex" becomes "C:\Tex\wood.jpg". An
                            // empty path makes First() throw InvalidOperationException, which ends
                            // the load in the catch block.
                            if (polygon.MaterialExt.TexturePath != ".bmp")
                            {
                                var firstLetterOfTexture = polygon.MaterialExt.TexturePath.First().ToString();
                                if (firstLetterOfTexture == ".")
                                {
                                    _logger.Info(ml.ml_string(336, "Replace incomplete '.' texture path with default texture path from windows registry"));
                                    // Substring(1, Length - 1) keeps everything after the leading
                                    // dot.
                                    var newTexturePathName = texturePath + polygon.MaterialExt.TexturePath.Substring(1,
                                        polygon.MaterialExt.TexturePath.Length - 1);
                                    polygon.MaterialExt.TexturePath = newTexturePathName;
                                    _logger.Info(ml.ml_string(337, "New texture path after correction: ") + newTexturePathName);
                                }
                            }
                        }
                    }
                    PolygonExtension singlePolygon = element as PolygonExtension;
                    // Same rule as above, for a polygon that sits directly in the scene tree.
                    if (singlePolygon != null && singlePolygon.MaterialExt.TexturePath != ".bmp")
                    {
                        var firstLetterOfTexture = singlePolygon.MaterialExt.TexturePath.First().ToString();
                        if (firstLetterOfTexture == ".")
                        {
                            _logger.Info(ml.ml_string(336, "Replace incomplete '.' texture path with default texture path from windows registry"));
                            var newTexturePathName = texturePath + singlePolygon.MaterialExt.TexturePath.Substring(1,
                                singlePolygon.MaterialExt.TexturePath.Length - 1);
                            singlePolygon.MaterialExt.TexturePath = newTexturePathName;
                            _logger.Info(ml.ml_string(337, "New texture path after correction: ") + newTexturePathName);
                        }
                    }
                }
                
                // Stays a detached Folder if the new scene has no "Scene Cameras" folder; cameras
                // added to it then do not appear in the scene.
                var folderCamerasNew = new Folder();
                // On the first load, the file's camera becomes current. If it is a LookAtCamera,
                // its position, target and field of view are stored as the defaults.
                if (!_observerInitialized || _observerFirstRun)
                {
                    SceneControlExtension.SceneControl.Scene.CurrentCamera = scene.CurrentCamera;
                    {
                        if (scene.CurrentCamera is LookAtCamera)
                        {
                            var currentCam = scene.CurrentCamera as LookAtCamera;
                            currentCam.Position = new Vertex(currentCam.Position.X, currentCam.Position.Y,
                                currentCam.Position.Z);

                            _defaultCameraPosition = currentCam.Position;
                            _defaultCameraTarget = currentCam.Target;
                            _defaultFieldOfView = currentCam.FieldOfView;
                        }
                    }
                }
                else
                {
                    // On reloads, the current camera object is kept. The named folders are looked
                    // up in the new container; if a name occurs more than once, the last match
                    // wins.
                    if (SceneControlExtension.SceneControl.Scene.CurrentCamera != null)
                    {
                        var folderList =
                                SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<Folder>();
                        Folder folderLightsNew = new Folder();
                        foreach (Folder folder in folderList)
                        {
                            if (folder.Name == "Scene Cameras")
                            {
                                folderCamerasNew = folder;
                            }
                            else if (folder.Name == "Scene Lights")
                            {
                                folderLightsNew = folder;
                            }

                        }
                        // old camer from scene save
                        folderCamerasNew.Children.Clear();
                        // The file's cameras are discarded and replaced by fresh copies of the
                        // snapshot, so the camera list the user had before the reload survives the
                        // file change.
                        foreach (SceneElement sceneElement in folderTemp.Children)
                        {
                            if (sceneElement is LookAtCamera)
                            {
                                var currentCam = sceneElement as LookAtCamera;
                                LookAtCamera newCam = new LookAtCamera();
                                {
                                    // Copy important cam properties for our camera 2 here
                                    newCam.FieldOfView = currentCam.FieldOfView;
                                    newCam.Far = currentCam.Far;
                                    newCam.IsEnabled = currentCam.IsEnabled;
                                    newCam.Name = currentCam.Name;
                                    newCam.Near = currentCam.Near;
                                    newCam.Position = new Vertex(currentCam.Position.X, currentCam.Position.Y, currentCam.Position.Z);
                                    newCam.Target = new Vertex(currentCam.Target.X, currentCam.Target.Y, currentCam.Target.Z);
                                }
                                folderCamerasNew.AddChild(newCam);
                            }
                        }

                        // old refresh lights from scene save //
                        int lightCountLast = 0;
                        // Lights are matched by position: the nth snapshot light updates the nth
                        // child of the new "Scene Lights" folder. If that folder is missing or has
                        // fewer children, ElementAt throws ArgumentOutOfRangeException and the
                        // load ends in the catch block. A child that is not a LightExtension is
                        // skipped, but the index still advances.
                        foreach (SceneElement sceneElement in folderLights.Children)
                        {
                            LightExtension currentLight = sceneElement as LightExtension;
                            if (currentLight != null)
                            {
                                LightExtension newLight = folderLightsNew.Children.ElementAt(lightCountLast) as LightExtension;
                                if (newLight != null)
                                {
                                    newLight.Position = new Vertex(currentLight.Position.X, currentLight.Position.Y,
                                        currentLight.Position.Z); ;
                                    newLight.IsEnabled = currentLight.IsEnabled;
                                    newLight.ResultsShadow = currentLight.ResultsShadow;
                                    newLight.Intensity = currentLight.Intensity;
                                }
                            }
                            lightCountLast++;
                        }
                    }
                }
                // COPY Custom settings from loaded scene (e.g. GRZ06.xml) to currently running script
                SceneControlExtension.SceneControl.Scene.Assets.Clear();
                // The scene's assets are replaced by the file's, and textures are then rebuilt
                // from them with the scene settings' default alpha.
                foreach (Asset asset in scene.Assets)
                {
                    SceneControlExtension.SceneControl.Scene.Assets.Add(asset);
                }
                UpdateComboBoxes(true);
                SceneControlExtension.CreateTexturesFromAssets(SceneControlExtension.SceneSettings.DefaultAlphaVisibilityValue);

                // Setup correct camera and lights after loading Scene from recent script created file
                SetCameraLight();

                // The window title shows the watched path, which is set only after a successful
                // load.
                Text = "PelvaTor - " + _observedFile;
            }
            catch (Exception exception)
            {
                // Any failure in loading, path correction or restoring shows a non-modal crash
                // report with the stack trace; ReportOnClosed is called when it is closed.
                SendCrashReport SendReport =
                    new SendCrashReport(ml.ml_string(163, "ERROR :: PelvaTor.LoadObservedFile() | Observed File could not be loaded"),
                        exception.StackTrace, false);
                SendReport.Closed += ReportOnClosed;
                SendReport.Show();
            }
            finally
            {
                // Runs after success and failure alike. The aspect ratio follows the control size,
                // for example 1280 / 720 ≈ 1.78. Clearing _sceneIsLoading releases the silent-mode
                // worker's wait. _observerFirstRun becomes false even after a failed first load,
                // so the next change is handled as a reload.
                InvisibleFooterPanel();
                SceneControlExtension.SceneControl.Scene.CurrentCamera.AspectRatio =
                    (float)SceneControlExtension.Width / SceneControlExtension.Height;
                _sceneIsLoading = false;
                UpdateAppStatusWindowsRegistry("2");
                _observerFirstRun = false;
            }

            // print file log file if exists
            if (File.Exists("file.log") && File.ReadAllText("file.log").Length > 0)
            {
                // Checked after every load, even a failed one. A non-empty file.log in the working
                // directory leads to a question, and the log form opens only on Yes.
                if (MessageBox.Show(ml.ml_string(238, "An error occured while parsing the 3DGENERATOR export file") + Environment.NewLine + ml.ml_string(239, "Show error in log file?"), ml.ml_string(240, "File reading error"), MessageBoxButtons.YesNo) == DialogResult.Yes)
                {
                    var showFileLogForm = new ShowFileLogForm();
                    showFileLogForm.Show();
                }
            }
        }

        /// <summary>
        /// The file counts as locked when it cannot be opened for exclusive reading. A
        /// missing file also counts as locked, so a deleted file is waited on until the timeout.
        /// </summary>
        protected virtual bool IsFileLocked(FileInfo file)
        {
            FileStream stream = null;

            try
            {
                // FileShare.None fails with IOException while any other handle is open.
                // FileNotFoundException derives from IOException and so also counts as locked. An
                // access-denied error is not an IOException and propagates to the caller's catch.
                stream = file.Open(FileMode.Open, FileAccess.Read, FileShare.None);
            }
            catch (IOException)
            {
                //the file is unavailable because it is:
                //still being written to
                //or being processed by another thread
                //or does not exist (has already been processed)
                return true;
            }
            finally
            {
                // The probe stream is closed at once, so the handle is released before the actual
                // load opens the file.
                if (stream != null)
                    stream.Close();
            }

            //file is not locked
            return false;
        }

        private void TimerFileObserver_Tick(object sender, EventArgs e)
        {
            // LoadObservedFile clears the flag when it starts, so a change made during a load
            // causes exactly one more load on a later tick.
            if (_fileHasChanged)
            {
                LoadObservedFile();
            }
        }
        #endregion

        #region preload
        public PelvaTor(string file, SceneSettings settings, bool showProgress)
            : this(false)
        {
            // Silent-mode constructor: the form stays out of the taskbar, takes the given render
            // settings, and starts the progress timer and the worker. The worker's completion
            // handler exits the application.
            ShowInTaskbar = false;
            _showProgressWindow = showProgress;
            SceneControlExtension.SceneSettings = settings;
            _file = file;
            timerSilentUIProgress.Enabled = true;
            backgroundWorkerSilentUI.RunWorkerAsync();
        }

        private void timerSilentUIProgress_Tick(object sender, EventArgs e)
        {
            // The progress window is created once. When
            // progress is off it is never shown, but it still receives the updates.
            if (_progressWindow == null)
                _progressWindow = new SilentUI();
            // The window is shown only when progress was requested, and at most once.
            if (_showProgressWindow && !_progressWindowInitialized)
            {
                _progressWindow.Show();
                _progressWindowInitialized = true;
            }

            var rayTraceProgressToAdd = 0f;

            // Ray-tracing progress is scaled into the share still left above
            // _progressWindowProgress. Example: a base of 10, a height of 600 and 300 finished
            // rows give 300 / 6 = 50% of the remaining 0.9, so 45 is added and 55 is shown.
            if (SceneControlExtension.SceneRenderingIsRunning && SceneControlExtension.RayTracingProgress > 0)
            {
                var percentUntilNowUsed = (100 - _progressWindowProgress) / 100f;
                rayTraceProgressToAdd = ((float) SceneControlExtension.RayTracingProgress) / (SceneControlExtension.SceneSettings.RayTracingImageHeight / 100f) * (percentUntilNowUsed);
            }

            // The worker only writes the text and progress fields; this tick copies them into the
            // controls on the form's side.
            _progressWindow.labelMessage.Text = _progressWindowText;
            _progressWindow.circularProgressRendering.Value = Convert.ToInt16((_progressWindowProgress + rayTraceProgressToAdd));
        }

        /// <summary>
        /// Runs on the worker thread. It moves the shown progress through 1, 3, 5, 10, 99 and 100
        /// while it loads, prepares, ray traces and marks the result.
        /// </summary>
        private void backgroundWorkerSilentUI_DoWork(object sender, DoWorkEventArgs e)
        {
            _progressWindowText = ml.ml_string(164, "Generating Scene");
            _progressWindowProgress = 1;

            var scene = SerializationEngine.Instance.LoadScene(_file);

            SceneControlExtension.SceneControl.Scene.RenderBoundingVolumes = false;
            SceneControlExtension.SceneControl.Scene.SceneContainer.Children.Clear();
            SceneControlExtension.SceneControl.Scene.SceneContainer = scene.SceneContainer;
            // Unlike a reload in watch mode, the file's own camera always becomes current here.
            SceneControlExtension.SceneControl.Scene.CurrentCamera = scene.CurrentCamera;
            var cam = scene.CurrentCamera as LookAtCamera;
            var regestry = Registry.CurrentUser.CreateSubKey("Software\\3DGENERATOR");
            // With no stored value, the folder is ".", so relative texture paths stay as they are.
            var texturePath = regestry.GetValue("TexturPfad", ".").ToString();
            regestry.Close();



            foreach (SceneElement element in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse())
            {
                // Elements whose names contain one of these markers are treated as glass. Each
                // polygon of such an element, or any polygon whose texture path contains
                // "glas.jpg", gets AlphaChannelValue 76. Only polygons inside a PolygonContainer
                // are processed here.
                var isGlass = element.Name.Contains("_Glas_") || element.Name.Contains("_Glasboden_") ||
                    element.Name.Contains("_GlasTuer_");
                PolygonContainer polyCont = element as PolygonContainer;
                if (polyCont != null)
                {
                    foreach (PolygonExtension polygon in polyCont.Polygons)
                    {
                        if (isGlass || polygon.MaterialExt.TexturePath.Contains("glas.jpg"))
                        {
                            polygon.MaterialExt.AlphaChannelValue = 76;
                        }

                        // Same dot replacement as in LoadObservedFile, but without logging and
                        // only for contained polygons.
                        if (polygon.MaterialExt.TexturePath != ".bmp")
                        {
                            var singleInCharList = polygon.MaterialExt.TexturePath.First();
                            if (singleInCharList.ToString() == ".")
                            {
                                string newTexturePathName = texturePath + polygon.MaterialExt.TexturePath.Substring(1,
                                    polygon.MaterialExt.TexturePath.Length - 1);
                                polygon.MaterialExt.TexturePath = newTexturePathName;
                            }
                        }
                    }
                }
            }

            // save default from original scene from windows ap (export)
            if (cam != null)
            {
                // The defaults are stored only when the file's current camera is a LookAtCamera.
                _defaultCameraPosition = cam.Position;
                _defaultCameraTarget = cam.Target;
                _defaultFieldOfView = cam.FieldOfView;
            }

            _progressWindowProgress = 3;

            SceneControlExtension.SceneControl.Scene.Assets.Clear();
            foreach (Asset asset in scene.Assets)
            {
                SceneControlExtension.SceneControl.Scene.Assets.Add(asset);
            }

            _progressWindowProgress = 5;

            // Textures are created with a fixed alpha of 255, not with the scene settings' default
            // used in watch mode.
            SceneControlExtension.CreateTexturesFromAssets(255);

            // Spins until no LoadObservedFile is replacing the scene, so ray tracing never starts
            // during a load.
            while (_sceneIsLoading) { }

            _progressWindowText = ml.ml_string(165, "Raytracing is running");
            _progressWindowProgress = 10;
            // The worker then spins until SceneRenderingIsRunning is false before it reports
            // completion.
            RaytraceToFile(SceneControlExtension.SceneControl.Scene.CurrentCamera);
            while (SceneControlExtension.SceneRenderingIsRunning) { }
            _progressWindowText = ml.ml_string(166, "Raytracing has finished");
            _progressWindowProgress = 99;

            //set windows registry for pelvator image is rendered function
            regestry = Registry.CurrentUser.CreateSubKey("Software\\3DGENERATOR");
            // CreateSubKey opens the key or creates it. The "1" value is written only after the
            // render loop has ended without an exception.
            if (regestry != null)
            {
                regestry.SetValue("PelvaTorImageIsRendered", "1");
                regestry.Close();
            }

            _progressWindowProgress = 100;

            // durch den Sleep wird ein Abstürzen der UI verhindert
            DateTime timestamp = DateTime.Now;
            // The worker finishes only after another second, so RunWorkerCompleted, and with it
            // Application.Exit, runs no earlier than one second after 100 was set.
            while ((DateTime.Now - timestamp).TotalMilliseconds < 1000) { }
        }

        private void backgroundWorkerSilentUI_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // A failed render leaves the rendered-image flag unset; its error goes to error.log.
            if (e.Error != null)
                _logger.Error(e.Error, "Silent mode rendering failed");
            // Exits the application after success and failure alike, which also closes the
            // progress window.
            Application.Exit();
        }
        #endregion
    }
}
