/*
 * Form code for loading OBJ interiors into the 3D scene, editing the selected interior's position,
 * scale, rotation and visibility, and preparing and timing benchmark runs. Loaded interiors hang
 * under the shared `_objRootContainer`, which is attached to the scene's first
 * `BoundingContainer`; after each change the editing paths ask that container to recompute its
 * bounds. The interior combobox is rebuilt from the root's children and matched back to containers
 * by name. The edit text boxes are ignored while `_comboBoxSelectedIndexHasChanged` or
 * `_sceneIsLoading` is set, so the form's own writes are not applied back to the scene. A
 * benchmark run needs a preset, which fixes window size and camera, then starts a stopwatch shown
 * by a timer before starting a preview or file render.
 */
using CoreExtension;
using CoreExtension.CoreExtension;
using CoreExtension.ImportContainer;
using CoreExtension.ImportLoader;
using DevComponents.DotNetBar;
using DevComponents.DotNetBar.Controls;
using DevComponents.Editors;
using DevComponents.Editors.DateTimeAdv;
using DevComponents.Tree;
using NLog;
using SceneControlExtension;
using SharpGL;
using SharpGL.Enumerations;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Cameras;
using SharpGL.SceneGraph.Core;
using SharpGL.SceneGraph.Effects;
using SharpGL.SceneGraph.Lighting;
using SharpGL.SceneGraph.Primitives;
using SharpGL.SceneGraph.Transformations;
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.Linq;
using System.Management;
using System.Threading;
using System.Timers;
using System.Windows.Forms;
using PelvaTor.Forms;
using Timer = System.Timers.Timer;

namespace PelvaTor
{
    public partial class PelvaTor : Form
    {
        #region Import / Export

        #region OBJ container

        /// <summary>
        /// Loads an OBJ file and adds each of its containers to the interior root. The root is
        /// attached to the bounding container before the file dialog opens, so it stays attached
        /// even if the dialog is cancelled. `First()` throws when the scene has no
        /// `BoundingContainer`, so the later null checks on `portal` never see null.
        /// </summary>
        private void buttonAddInterior_Click(object sender, EventArgs e)
        {
            var portal = SceneControlExtension.SceneControl.Scene.SceneContainer.Children.OfType<BoundingContainer>().First();

            if (portal != null && !portal.Children.Any(x => x.Equals(_objRootContainer)))
                portal.AddChild(_objRootContainer);

            var openFileDialog = new OpenFileDialog{ Filter = @"OBJ | *.obj"};

            if (openFileDialog.ShowDialog() != DialogResult.OK)
                return;

            try
            {
                _logger.Info(MultiLang.ml.ml_string(332, "Load scene from file: ") + openFileDialog.FileName);
                ProcessMessageOnFooterPanel("Interior is loading from file");
               
                // Textures are created from the assets after the loader has run, so the new
                // materials have their textures before anything is frozen or drawn.
                List<ObjContainer> containerList = ObjLoader.Load(openFileDialog.FileName, SceneControlExtension.SceneControl.Scene);
                SceneControlExtension.CreateTexturesFromAssets(SceneControlExtension.SceneSettings.DefaultAlphaVisibilityValue);

                foreach (var container in containerList)
                {
                    // Keeps only the text after the last colon, e.g. "scene:kitchen" becomes
                    // "kitchen"; a name with no colon is kept whole. These short names are what
                    // the combobox shows and what every handler compares against.
                    container.Name = container.Name.Split(':').Last();
                    _objRootContainer.AddChild(container);

                    foreach (var objPolygonGroup in container.ObjPolygonGroups)
                    {
                        // Each polygon group is frozen against the live OpenGL context once it is
                        // in the tree.
                        objPolygonGroup.Freeze(SceneControlExtension.SceneControl.OpenGL);
                    }
                }

                // The bounds are recomputed after all containers are added, so the bounding box
                // covers the new geometry.
                if (portal != null)
                    portal.SetBoundingValues();
                
                UpdateInteriorCombobox();

                InvisibleFooterPanel();
            }
            catch (Exception exception)
            {
                _logger.Info("Interior could not be loaded");
                _logger.Debug(exception, "Interior could not be loaded");
                InvisibleFooterPanel();
                ProcessInfoMessageOnFooterPanel("Interior loading failed");
            }
        }

        /// <summary>
        /// Removes the interior whose name matches the selected combobox item. The loop does not
        /// stop at a match, so with duplicate names the last matching child is the one removed.
        /// </summary>
        private void buttonRemoveInterior_Click(object sender, EventArgs e)
        {
            if (comboBoxSelectInterior.SelectedItem == null)
                return;

            SceneElement workToDelete = null;
            foreach (var element in _objRootContainer.Children)
            {
                var container = element as ObjContainer;
                if (container != null && container.Name == comboBoxSelectInterior.SelectedItem.ToString())
                    workToDelete = element;
            }

            if (_objRootContainer == null)
                return;

            _objRootContainer.RemoveChild(workToDelete);
            UpdateInteriorCombobox();
        }

        /// <summary>
        /// Rebuilds the combobox from the root's `ObjContainer` children and tries to keep the old
        /// selection position. Disabled interiors get a tomato background with white text, so
        /// hidden ones stand out in the list.
        /// </summary>
        private void UpdateInteriorCombobox()
        {
            int comboBoxIndex = comboBoxSelectInterior.SelectedIndex;
            comboBoxSelectInterior.Items.Clear();

            foreach (var child in _objRootContainer.Children)
            {
                ObjContainer work = child as ObjContainer;
                if (work != null)
                {
                    ComboItem comboItem = new ComboItem(work.Name){Text = work.Name};
                    if (!work.IsEnabled)
                    {
                        comboItem.BackColor = Color.Tomato;
                        comboItem.ForeColor = Color.White;
                    }
                    comboBoxSelectInterior.Items.Add(comboItem);
                }
            }

            // When no `ObjContainer` is left, the root's child list is cleared entirely, which
            // also drops any non-`ObjContainer` children.
            if (!_objRootContainer.Children.OfType<ObjContainer>().Any())
            {
                _objRootContainer.Children.Clear();
                comboBoxSelectInterior.SelectedIndex = -1;
            }
            else
            {
                // Clamps the old index to the new list, e.g. index 3 with only 3 items left
                // becomes 2; an old index of -1 stays -1. Setting the index can raise the
                // selection handler, which refills the edit boxes.
                comboBoxSelectInterior.SelectedIndex = Math.Min(comboBoxIndex, comboBoxSelectInterior.Items.Count - 1);
            }
        }

        /// <summary>
        /// Applies the switch value to every container named like the selection, then rebuilds the
        /// list so the highlight colour follows the new visibility.
        /// </summary>
        private void switchInteriorVisibility_ValueChanged(object sender, EventArgs e)
        {
            if (comboBoxSelectInterior.SelectedItem == null)
                return;

            foreach (var element in _objRootContainer.Children)
            {
                var container = element as ObjContainer;
                if (container != null && container.Name == comboBoxSelectInterior.SelectedItem.ToString())
                {
                    container.IsEnabled = switchButtonInteriorVisibility.Value;
                }
            }

            UpdateInteriorCombobox();
        }

        /// <summary>
        /// Copies the selected interior's values into the edit boxes. Nothing happens unless
        /// `StopPreviewRendering` reports success, and the hit outline is cleared so no highlight
        /// is left from the previous interior.
        /// </summary>
        private void comboBoxInterior_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (!StopPreviewRendering())
                return;

            SceneControlExtension.HitElementOutline.Children.Clear();


            if (comboBoxSelectInterior.SelectedIndex == -1)
            {
                switchButtonInteriorVisibility.Enabled = false;
                return;
            }

            // The flag makes the position, scale and rotation TextChanged handlers return early
            // while the boxes below are filled. It is cleared again only when a matching container
            // is found.
            _comboBoxSelectedIndexHasChanged = true;
            switchButtonInteriorVisibility.Enabled = true;

            foreach (var element in _objRootContainer.Children)
            {
                var container = element as ObjContainer;
                if (container != null && container.Name == comboBoxSelectInterior.SelectedItem.ToString())
                {
                    // Offsets are shown as whole hundredths of a scene unit, truncated toward
                    // zero, e.g. an X offset of 12.345 is shown as 1234 and -0.019 as -1.
                    textBoxInteriorPositionX.Text = ((int) ((container.Offset.X - 0) * 100)).ToString(AppSettings.CurrentCulture);
                    textBoxInteriorPositionY.Text = ((int) ((container.Offset.Y - 0) * 100)).ToString(AppSettings.CurrentCulture);
                    textBoxInteriorPositionZ.Text = ((int) ((container.Offset.Z - 0) * 100)).ToString(AppSettings.CurrentCulture);
                    textBoxInteriorScale.Text = container.Scale.ToString(AppSettings.CurrentCulture);
                    textBoxInteriorRotation.Text = container.Rotation.ToString(AppSettings.CurrentCulture);
                    // Setting the switch here can raise its ValueChanged handler, which writes the
                    // same visibility back and rebuilds the combobox.
                    switchButtonInteriorVisibility.Value = container.IsEnabled;
                    _comboBoxSelectedIndexHasChanged = false;
                }
            }
        }

        // --- Position

        private void textBoxInteriorPosX_TextChanged(object sender, EventArgs e)
        {
            // Reacts only to user edits of this box. Empty text, the refill in the selection
            // handler and scene loading all return early.
            if (!sender.Equals(textBoxInteriorPositionX) ||
                _comboBoxSelectedIndexHasChanged ||
                textBoxInteriorPositionX.Text == String.Empty ||
                _sceneIsLoading)
                return;

            // An empty result from the validator means the text was rejected, and the interior is
            // then left where it is.
            var validatedInput = ValidateTextBoxFloatInput(textBoxInteriorPositionX.Text);

            if (!validatedInput.Equals(String.Empty))
            {
                textBoxInteriorPositionX.Text = validatedInput;
                ChangeInteriorPosition();
            }
        }

        private void textBoxInteriorPosY_TextChanged(object sender, EventArgs e)
        {
            if (!sender.Equals(textBoxInteriorPositionY) ||
                _comboBoxSelectedIndexHasChanged ||
                textBoxInteriorPositionY.Text == String.Empty ||
                _sceneIsLoading)
                return;

            var validatedInput = ValidateTextBoxFloatInput(textBoxInteriorPositionY.Text);

            if (!validatedInput.Equals(String.Empty))
            {
                textBoxInteriorPositionY.Text = validatedInput;
                ChangeInteriorPosition();
            }
        }

        private void textBoxInteriorPosZ_TextChanged(object sender, EventArgs e)
        {
            if (!sender.Equals(textBoxInteriorPositionZ) ||
                _comboBoxSelectedIndexHasChanged ||
                textBoxInteriorPositionZ.Text == String.Empty ||
                _sceneIsLoading)
                return;

            var validatedInput = ValidateTextBoxFloatInput(textBoxInteriorPositionZ.Text);

            if (!validatedInput.Equals(String.Empty))
            {
                textBoxInteriorPositionZ.Text = validatedInput;
                ChangeInteriorPosition();
            }
        }

        /// <summary>
        /// Moves the selected interior to the offset typed in the three position boxes, then lets
        /// the bounding container recompute its bounds if the root is attached to it.
        /// </summary>
        private void ChangeInteriorPosition()
        {
            // As for a cabinet: a box left empty or holding no number moves nothing until it
            // holds a number again.
            if (!FloatInputIsValid(textBoxInteriorPositionX.Text) || !FloatInputIsValid(textBoxInteriorPositionY.Text) || !FloatInputIsValid(textBoxInteriorPositionZ.Text))
                return;

            foreach (var element in _objRootContainer.Children)
            {
                var container = element as ObjContainer;
                if (container != null && container.Name == comboBoxSelectInterior.SelectedItem.ToString())
                {
                    var vertex = new Vertex(((float)Convert.ToDouble(textBoxInteriorPositionX.Text)) / 100 + 0,
                        ((float)Convert.ToDouble(textBoxInteriorPositionY.Text)) / 100 + 0,
                        ((float)Convert.ToDouble(textBoxInteriorPositionZ.Text)) / 100 + 0);

                    container.MoveTo(vertex, SceneControlExtension.SceneControl.OpenGL);
                }
            }

            // Bounds are recomputed only while the interior root is a child of the bounding
            // container.
            var portal = SceneControlExtension.SceneControl.Scene.SceneContainer.Children.OfType<BoundingContainer>().First();
            if (portal != null && portal.Children.Any(x => x.Equals(_objRootContainer)))
                portal.SetBoundingValues();
        }

        // --- Scale

        private void textBoxInteriorScale_TextChanged(object sender, EventArgs e)
        {
            // Same guards as the position boxes. A scale is applied only if it validates and is
            // greater than zero, so 0 or -2 leave the interior unchanged.
            if (!sender.Equals(textBoxInteriorScale) ||
                _comboBoxSelectedIndexHasChanged ||
                textBoxInteriorScale.Text == String.Empty ||
                _sceneIsLoading)
                return;

            var validatedInput = ValidateTextBoxFloatInput(textBoxInteriorScale.Text);

            if (!validatedInput.Equals(String.Empty) && !(Convert.ToDouble(validatedInput) <= 0))
            {
                textBoxInteriorScale.Text = validatedInput;
                ChangeInteriorScale();
            }

            // The bounds are recomputed even when the typed scale was rejected.
            var portal = SceneControlExtension.SceneControl.Scene.SceneContainer.Children.OfType<BoundingContainer>().First();
            if (portal != null && portal.Children.Any(x => x.Equals(_objRootContainer)))
                portal.SetBoundingValues();
        }

        private void ChangeInteriorScale()
        {
            foreach (var element in _objRootContainer.Children)
            {
                var container = element as ObjContainer;
                if (container != null && container.Name == comboBoxSelectInterior.SelectedItem.ToString())
                {
                    // The scale is passed through unchanged as a factor, e.g. "1.5" becomes 1.5f.
                    var scale = (float)Convert.ToDouble(textBoxInteriorScale.Text);
                    container.Rescale(scale, SceneControlExtension.SceneControl.OpenGL);
                }
            }
        }

        // --- Rotation

        private void textBoxInteriorRotation_TextChanged(object sender, EventArgs e)
        {
            // Same guards as the other boxes; any validated number is accepted, including
            // negatives.
            if (!sender.Equals(textBoxInteriorRotation) ||
                _comboBoxSelectedIndexHasChanged ||
                textBoxInteriorRotation.Text == String.Empty ||
                _sceneIsLoading)
                return;

            var validatedInput = ValidateTextBoxFloatInput(textBoxInteriorRotation.Text);

            if (!validatedInput.Equals(String.Empty))
            {
                textBoxInteriorRotation.Text = validatedInput;
                ChangeInteriorRotation();
            }

            var portal = SceneControlExtension.SceneControl.Scene.SceneContainer.Children.OfType<BoundingContainer>().First();
            if (portal != null && portal.Children.Any(x => x.Equals(_objRootContainer)))
                portal.SetBoundingValues();
        }

        private void ChangeInteriorRotation()
        {
            foreach (var element in _objRootContainer.Children)
            {
                var container = element as ObjContainer;
                if (container != null && container.Name == comboBoxSelectInterior.SelectedItem.ToString())
                {
                    // The C# remainder keeps the sign, so 450 becomes 90 and -450 becomes -90; the
                    // box still shows the typed value.
                    var rotation = (float)Convert.ToDouble(textBoxInteriorRotation.Text) % 360;
                    container.Rotate(rotation, SceneControlExtension.SceneControl.OpenGL);
                }
            }
        }
        #endregion 
        #endregion

        #region Information
        /// <summary>
        /// Gathers software and hardware descriptions into fields and labels, then writes the
        /// report header and one "not tested yet" line for each benchmark run into
        /// `_benchmarkResults`.
        /// </summary>
        private void InitBenchmarking()
        {
            // A failure in any query jumps to the catch and skips the remaining queries and label
            // updates, but the report below is still built with whatever the fields then hold.
            try
            {
                _softwareVersion = Application.ProductVersion.ToString(CultureInfo.InstalledUICulture);
                // The GPU text joins the OpenGL renderer string and the OpenGL version reported by
                // the scene's context.
                _vendorGPU = SceneControlExtension.SceneControl.Scene.OpenGL.Renderer + MultiLang.ml.ml_string(602, "  |  OpenGL Version ") + SceneControlExtension.SceneControl.Scene.OpenGL.Version;
                _vendorCPU = AppSettingsForm.GetProcessorID();
                _osVersion = GetOSName();
                // Only drive C: is queried for disk information.
                _vendorHarddrive = AppSettingsForm.GetHarddiskInformation("C:\\");
                _vendorRAM = AppSettingsForm.GetRAMInformation();

                labelHardwareCPUValue.Text = _vendorCPU;
                labelHardwareGPUValue.Text = _vendorGPU;
                labelHardwareHarddriveAndSize.Text = _vendorHarddrive;
                labelHardwareRamSizeAndUsage.Text = _vendorRAM;
            }
            catch
            {
                _logger.Info(@"InitBenchmarking | Soft- or hardware information are not available");
            }

            // The header takes eleven entries, so the 33 scenario lines after it (eleven scenarios
            // with three runs each) start at index 11 of the list.
            _benchmarkResults.Add(MultiLang.ml.ml_string(399, @"------------ PelvaTor APPLICATION BENCHMARKING ------------"));
            _benchmarkResults.Add(@"----------------------------------------------------------");
            _benchmarkResults.Add(MultiLang.ml.ml_string(400, @"Date and Time:    ") + DateTime.Now);
            _benchmarkResults.Add(MultiLang.ml.ml_string(402, @"PelvaTor Version:  ") + _softwareVersion);
            _benchmarkResults.Add(MultiLang.ml.ml_string(401, @"Operating System: ") + _osVersion);
            _benchmarkResults.Add(@"----------------------------------------------------------");
            _benchmarkResults.Add(MultiLang.ml.ml_string(403, @"Vendor CPU:       ") + _vendorCPU);
            _benchmarkResults.Add(MultiLang.ml.ml_string(404, @"Vendor GPU:       ") + _vendorGPU);
            _benchmarkResults.Add(MultiLang.ml.ml_string(405, @"Harddisk:         ") + _vendorHarddrive);
            _benchmarkResults.Add(MultiLang.ml.ml_string(406, @"RAM:              ") + _vendorRAM);
            _benchmarkResults.Add(@"----------------------------------------------------------");

            _benchmarkResults.Add(MultiLang.ml.ml_string(407, @"Scenario 1a (1) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(408, @"Scenario 1a (2) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(409, @"Scenario 1a (3) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(410, @"Scenario 1b (1) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(411, @"Scenario 1b (2) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(412, @"Scenario 1b (3) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(413, @"Scenario 1c (1) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(414, @"Scenario 1c (2) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(415, @"Scenario 1c (3) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(416, @"Scenario 2  (1) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(417, @"Scenario 2  (2) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(418, @"Scenario 2  (3) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(419, @"Scenario 3a (1) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(420, @"Scenario 3a (2) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(421, @"Scenario 3a (3) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(422, @"Scenario 3b (1) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(423, @"Scenario 3b (2) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(424, @"Scenario 3b (3) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(425, @"Scenario 4a (1) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(426, @"Scenario 4a (2) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(427, @"Scenario 4a (3) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(428, @"Scenario 4b (1) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(429, @"Scenario 4b (2) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(430, @"Scenario 4b (3) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(431, @"Scenario 4c (1) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(432, @"Scenario 4c (2) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(433, @"Scenario 4c (3) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(434, @"Scenario 5  (1) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(435, @"Scenario 5  (2) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(436, @"Scenario 5  (3) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(437, @"Scenario 6  (1) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(440, @"Scenario 6  (2) OverallDuration: not tested yet"));
            _benchmarkResults.Add(MultiLang.ml.ml_string(438, @"Scenario 6  (3) OverallDuration: not tested yet"));
        }
        #endregion

        #region Benchmarking
        /// <summary>
        /// Opens a new console form on every click. Each one is hooked to this form's FormClosed,
        /// so it is closed along with the main window.
        /// </summary>
        private void buttonItemShowDebugger_Click(object sender, EventArgs e)
        {
            var f2 = new AppAdminConsoleForm();
            f2.Show();

            FormClosed += f2.CloseConsoleForm;
        }

        /// <summary>
        /// Preset 1 restores a maximized window, moves it to the top-left corner, sets a 496 by 493
        /// size and uses multisampling 1. `Update` repaints at once so the new size is in effect
        /// before the scene settings are applied.
        /// </summary>
        private void buttonBenchmarkPreset1_Click(object sender, EventArgs e)
        {
            if (WindowState == FormWindowState.Maximized)
                WindowState = FormWindowState.Normal;

            Location = new Point(0, 0);
            this.Width = 496;
            this.Height = 493;
            Update();

            AppSettings.MultiSampling = 1;

            _currentPreset = 1;

            PrepareSceneSettings();
        }

        /// <summary>
        /// Preset 2 uses a 1040 by 941 window at the top-left corner and leaves the multisampling
        /// setting as it is.
        /// </summary>
        private void buttonBenchmarkPreset2_Click(object sender, EventArgs e)
        {
            if (WindowState == FormWindowState.Maximized)
                WindowState = FormWindowState.Normal;

            Location = new Point(0, 0);
            this.Width = 1040;
            this.Height = 941;
            Update();

            _currentPreset = 2;

            PrepareSceneSettings();
        }

        /// <summary>
        /// Preset 3 maximizes the window and uses multisampling 4.
        /// </summary>
        private void buttonBenchmarkPreset3_Click(object sender, EventArgs e)
        {
            Location = new Point(0, 0);
            WindowState = FormWindowState.Maximized;
            Update();

            AppSettings.MultiSampling = 4;

            _currentPreset = 3;

            PrepareSceneSettings();
        }

        /// <summary>
        /// Sets the camera for the selected benchmark scenario and marks the scene as ready. The
        /// boxes hold the camera in hundredths as text, while the camera itself is set directly. In
        /// both branches each vertex is the box value divided by 100 with Y a further 100 lower,
        /// e.g. Y -9000 becomes -90 and then -190.
        /// </summary>
        private void PrepareSceneSettings()
        {
            if (comboBoxSceneForPresets.SelectedItem == comboItemScenario1a ||
                comboBoxSceneForPresets.SelectedItem == comboItemScenario1b ||
                comboBoxSceneForPresets.SelectedItem == comboItemScenario1c ||
                comboBoxSceneForPresets.SelectedItem == comboItemScenario2 ||
                comboBoxSceneForPresets.SelectedItem == comboItemScenario3a ||
                comboBoxSceneForPresets.SelectedItem == comboItemScenario3b)
            {
                textBoxCameraPositionX.Text = @"2000";
                textBoxCameraPositionY.Text = @"-9000";
                textBoxCameraPositionZ.Text = @"1250";
                textBoxCameraTargetX.Text = @"2000";
                textBoxCameraTargetY.Text = @"0";
                textBoxCameraTargetZ.Text = @"1250";

                var camera = SceneControlExtension.SceneControl.Scene.CurrentCamera as LookAtCamera;

                // If the current camera is not a `LookAtCamera`, the method returns before the
                // ready flag is set, so a benchmark cannot start.
                if (camera == null)
                    return;

                camera.Position = new Vertex(20,-190,12.5f);
                camera.Target = new Vertex(20,-100,12.5f);
            }

            else if (comboBoxSceneForPresets.SelectedItem == comboItemScenario4a ||
                    comboBoxSceneForPresets.SelectedItem == comboItemScenario4b ||
                    comboBoxSceneForPresets.SelectedItem == comboItemScenario4c)
            {
                textBoxCameraPositionX.Text = @"-6600";
                textBoxCameraPositionY.Text = @"-7000";
                textBoxCameraPositionZ.Text = @"1250";
                textBoxCameraTargetX.Text = @"11000";
                textBoxCameraTargetY.Text = @"2100";
                textBoxCameraTargetZ.Text = @"1250";

                var camera = SceneControlExtension.SceneControl.Scene.CurrentCamera as LookAtCamera;

                if (camera == null)
                    return;

                camera.Position = new Vertex(-66,-170,12.5f);
                camera.Target = new Vertex(110,-80,12.5f);
            }

            // Reached for scenarios 5 and 6 or no selection too; the camera is then left as it
            // was, but the scene still counts as prepared.
            _sceneIsPreparedForBenchmark = true;
        }

        /// <summary>
        /// Starts a timed preview benchmark. It refuses to start until a preset has prepared the
        /// scene.
        /// </summary>
        private void buttonRunPreviewBenchmark_Click(object sender, EventArgs e)
        {
            if (!_sceneIsPreparedForBenchmark)
            {
                ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(439, @"Scene is not prepared for benchmark - set scenario and choose preset 1,2 or 3"));
                return;
            }

            timerBenchmark.Enabled = true;
            _benchmarkIsRunning = true;
            _benchmarkFinishedSuccessful = false;
            // The overall label still holds the previous run's time here, because the tick handler
            // has not run since, so it is copied to "Last" before the stopwatch restarts.
            labelBenchmarkLastDuration.Text = MultiLang.ml.ml_string(441, "Last: ") + labelBenchmarkOverallStopwatch.Text;
            _benchmarkStopwatch.Restart();

            buttonQuickPreview_Click(sender, e);
        }

        /// <summary>
        /// Starts a timed render-to-file benchmark. Unlike the preview benchmark it does not check
        /// whether a preset prepared the scene.
        /// </summary>
        private void buttonRunFileBenchmark_Click(object sender, EventArgs e)
        {
            timerBenchmark.Enabled = true;
            _benchmarkIsRunning = true;
            _benchmarkFinishedSuccessful = false;
            _benchmarkStopwatch.Restart();
            labelBenchmarkLastDuration.Text = MultiLang.ml.ml_string(441, "Last: ") + labelBenchmarkOverallStopwatch.Text;
            
            buttonRaytraceToFile_Click(sender, e);
        }

        /// <summary>
        /// Marks the run as not successful before stopping the benchmark, then stops the preview
        /// render as well.
        /// </summary>
        private void buttonBenchmarkCancel_Click(object sender, EventArgs e)
        {
            _benchmarkFinishedSuccessful = false;
            StopBenchmark();
            StopPreviewRendering();
        }

        private void timerBenchmark_Tick(object sender, EventArgs e)
        {
            // `Duration` gives the absolute elapsed time, shown to ten-thousandths of a second,
            // e.g. 83.5 s appears as 0:01:23.5000.
            labelBenchmarkOverallStopwatch.Text = _benchmarkStopwatch.Elapsed.Duration().ToString(@"h\:mm\:ss\.ffff");
        }
        #endregion
    }
}
