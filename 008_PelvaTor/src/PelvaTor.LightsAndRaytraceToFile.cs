/*
 * Lets the user frame the scene from above, choose and edit scene lights, and start ray tracing to
 * image files. Light editing goes through _currentSelectedLight, which
 * comboBoxLights_SelectedIndexChanged sets and every light handler below reads and writes. Lights
 * are drawn as five-line outline gizmos: red in _lightSourcesOutlines for other enabled lights and
 * yellow in _activeLightSourceOutline for the selected one. Each position change clears the yellow
 * gizmo and redraws it. Positions appear in the text boxes as scene units times 100. The render
 * button either aborts a running render or starts one of two background workers, which call
 * RaytraceToFile and spin until SceneRenderingIsRunning turns false.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Management;
using System.Windows.Forms;
using CoreExtension.LightingExtension;
using CoreExtension.PrimitivesExtension;
using DevComponents.DotNetBar;
using DevComponents.DotNetBar.Rendering;
using Microsoft.Win32;
using NLog;
using SceneControlExtension;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Assets;
using SharpGL.SceneGraph.Cameras;
using SharpGL.SceneGraph.Core;
using SharpGL.SceneGraph.Lighting;
using SharpGL.SceneGraph.Primitives;
using ComboBox = DevComponents.DotNetBar.Controls.ComboBoxEx;
using DataGridView = DevComponents.DotNetBar.Controls.DataGridViewX;
using TextBox = System.Windows.Forms.TextBox;

namespace PelvaTor
{
    public partial class PelvaTor
    {
        /// <summary>
        /// Moves the current LookAtCamera above the scene's bounding box, looking down the Z axis
        /// toward the z = 0 plane, and copies the new values into the camera text boxes and
        /// field-of-view slider.
        /// </summary>
        private void buttonCameraSetTopView_Click(object sender, EventArgs e)
        {
            // If StopPreviewRendering returns false, the handler returns at once and changes
            // neither the camera nor the camera light.
            if (!StopPreviewRendering())
                return;

            // Top View is useful to get a proper overview of the scene but it may be not good for raytracing.
            if (SceneControlExtension.SceneControl.Scene.CurrentCamera is LookAtCamera currentCamera)
            {
                // The scene's extreme vertices give the bounding box that the camera is centred
                // on.
                var minVertex = SceneControlExtension.GetMinimalSceneVertex();
                var maxVertex = SceneControlExtension.GetMaximalSceneVertex();

                var sceneHeight = Math.Abs(maxVertex.Y - minVertex.Y);
                var sceneWidth = Math.Abs(maxVertex.X - minVertex.X);

                // X and Y land on the box centre and Z is 2.5 times the larger side. Example: min
                // (0,0) and max (10,4) give width 10 and height 4, so the position is (5, 2, 25).
                currentCamera.Position = new Vertex(maxVertex.X - sceneWidth / 2f, minVertex.Y + sceneHeight / 2f, (sceneWidth > sceneHeight) ? sceneWidth * 2.5f : sceneHeight * 2.5f);
                currentCamera.Target = new Vertex(currentCamera.Position.X, currentCamera.Position.Y + 0.001f, 0.0f); // Small value (0.001) prevents flip!
                currentCamera.FieldOfView = _defaultFieldOfView;

                // Text boxes show hundredths of a scene unit, truncated by the int cast. A
                // position of 2.567 shows as "256", and the small 0.001 target offset vanishes, so
                // the target Y box shows the same value as the position Y box.
                textBoxCameraPositionX.Text = ((int)((currentCamera.Position.X - 0.0f) * 100)).ToString(AppSettings.CurrentCulture);
                textBoxCameraPositionY.Text = ((int)((currentCamera.Position.Y - 0.0f) * 100)).ToString(AppSettings.CurrentCulture);
                textBoxCameraPositionZ.Text = ((int)((currentCamera.Position.Z - 0.0f) * 100)).ToString(AppSettings.CurrentCulture);

                textBoxCameraTargetX.Text = ((int)((currentCamera.Target.X - 0.0f) * 100)).ToString(AppSettings.CurrentCulture);
                textBoxCameraTargetY.Text = ((int)((currentCamera.Target.Y - 0.0f) * 100)).ToString(AppSettings.CurrentCulture);
                textBoxCameraTargetZ.Text = ((int)((currentCamera.Target.Z - 0.0f) * 100)).ToString(AppSettings.CurrentCulture);

                // The slider gets the exact value as its text, while its Value is rounded by
                // Convert.ToInt32, so a field of view of 45.5 shows "45.5" but sets the slider to
                // 46 (banker's rounding).
                sliderCameraFieldOfView.Text = currentCamera.FieldOfView.ToString(AppSettings.CurrentCulture);
                sliderCameraFieldOfView.Value = Convert.ToInt32(currentCamera.FieldOfView);
            }

            SetCameraLight(); // Current Position (Center) of light is in middle of scene. With that call the light is set into camera position for OpenGL window
        }

        /// <summary>
        /// Looks for lights named "OpenGL Light0", makes each one the scene's camera light and
        /// repositions it. With no such light nothing changes; if there are several, the last one
        /// found stays as CameraLight.
        /// </summary>
        private void SetCameraLight()
        {
            _logger.Info(MultiLang.ml.ml_string(326, "Set light into camera position for OpenGL window"));

            var lights = SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<LightExtension>();
            foreach (var light in lights)
            {
                if (light.Name == "OpenGL Light0")
                {
                    SceneControlExtension.CameraLight = light;
                    SceneControlExtension.UpdateCameraLightPosition();
                }
            }
        }

        /// <summary>
        /// Rebuilds every light outline for the newly chosen combo entry and loads that light's
        /// values into the light controls. The matching light turns yellow, and every other enabled
        /// light except "OpenGL Light0" gets a red outline.
        /// </summary>
        private void comboBoxLights_SelectedIndexChanged(object sender, EventArgs e)
        {
            var lights = SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<LightExtension>();

            // Both outline groups are emptied first, so outlines of lights that were removed or
            // disabled do not stay in the scene.
            _lightSourcesOutlines.Children.Clear();
            _activeLightSourceOutline.Children.Clear();
            foreach (var light in lights)
            {
                if (light.Name == comboBoxLights.SelectedItem.ToString())
                {
                    // _currentSelectedLight is assigned before the controls are filled, so any
                    // change handlers those assignments raise act on the new light. If two lights
                    // share the selected name, the later one ends up selected.
                    _currentSelectedLight = light;

                    // Unlike the camera boxes, these values are not truncated, so a position of
                    // 1.234 shows as "123.4".
                    textBoxLightPositionX.Text = ((light.Position.X - 0.0f) * 100).ToString(AppSettings.CurrentCulture);
                    textBoxLightPositionY.Text = ((light.Position.Y - 0.0f) * 100).ToString(AppSettings.CurrentCulture);
                    textBoxLightPositionZ.Text = ((light.Position.Z - 0.0f) * 100).ToString(AppSettings.CurrentCulture);

                    switchButtonLightEnabled.Value = light.IsEnabled;
                    switchButtonLightResultsShadow.Value = light.ResultsShadow;
                    // The slider Value is the rounded intensity and its text is the exact one.
                    sliderLightIntensity.Value = Convert.ToInt32(light.Intensity);
                    sliderLightIntensity.Text = light.Intensity.ToString(AppSettings.CurrentCulture);

                    // Clearing again here keeps only one light's yellow gizmo, even when several
                    // lights match the selected name.
                    _activeLightSourceOutline.Children.Clear();
                    if (light.IsEnabled)
                        SetActiveLightSourceOutline(_currentSelectedLight);
                }
                else if (light.Name != "OpenGL Light0")
                {
                    if (light.IsEnabled)
                        SetLightSourceOutline(light);
                }
            }
        }

        /// <summary>
        /// Needs a selected light. Writes the switch state to it, then redraws the yellow gizmo if
        /// the light is now enabled or removes it if not.
        /// </summary>
        private void switchButtonLightEnabled_ValueChanged(object sender, EventArgs e)
        {
            _currentSelectedLight.IsEnabled = switchButtonLightEnabled.Value;

            // If light is enabled the outline will be visible
            if (_currentSelectedLight.IsEnabled)
            {
                _activeLightSourceOutline.Children.Clear();
                SetActiveLightSourceOutline(_currentSelectedLight);
            }
            else _activeLightSourceOutline.Children.Clear();
        }

        /// <summary>
        /// Only stores the shadow flag on the selected light; no outline depends on it.
        /// </summary>
        private void switchButtonLightResultsShadow_ValueChanged(object sender, EventArgs e)
        {
            _currentSelectedLight.ResultsShadow = switchButtonLightResultsShadow.Value;
        }

        /// <summary>
        /// Outline ray length grows with intensity, so the yellow gizmo is redrawn whenever the
        /// slider moves.
        /// </summary>
        private void sliderLightIntensity_ValueChanged(object sender, EventArgs e)
        {
            _currentSelectedLight.Intensity = sliderLightIntensity.Value;
            sliderLightIntensity.Text = sliderLightIntensity.Value.ToString(AppSettings.CurrentCulture);

            // The gizmo is rebuilt only when the active outline group exists.
            if (_activeLightSourceOutline is null) return;
            _activeLightSourceOutline.Children.Clear();
            SetActiveLightSourceOutline(_currentSelectedLight);
        }

        /// <summary>
        /// Slider values are percentages: 35 gives a global ambient light of 0.35, and the text
        /// shows it scaled back to "35".
        /// </summary>
        private void sliderAmbientLightIntensity_ValueChanged(object sender, EventArgs e)
        {
            SceneControlExtension.SceneSettings.GlobalAmbientLight = sliderAmbientLightIntensity.Value / 100.0f;
            sliderAmbientLightIntensity.Text = (SceneControlExtension.SceneSettings.GlobalAmbientLight * 100.0f).ToString(AppSettings.CurrentCulture);
        }

        /// <summary>
        /// Turns the X box text into the selected light's X coordinate. The light's Y and Z stay
        /// unchanged, and sphere containment and the yellow gizmo are refreshed.
        /// </summary>
        private void textBoxLightPositionX_TextChanged(object sender, EventArgs e)
        {
            // Returns early for other senders, empty text (mid-edit) and no selected light, so a
            // partly typed value or a missing selection does not reach the light.
            if (!sender.Equals(textBoxLightPositionX)) return;
            if (textBoxLightPositionX.Text == string.Empty) return;
            if (_currentSelectedLight is null) return;

            // Writing Text back raises TextChanged again only if the validated text differs; the
            // second pass then sees its own result.
            textBoxLightPositionX.Text = ValidateTextBoxFloatInput(textBoxLightPositionX.Text);
            try
            {
                var newPosition = new Vertex((float)(Convert.ToDouble(textBoxLightPositionX.Text) / 100.0 + 0.0), _currentSelectedLight.Position.Y, _currentSelectedLight.Position.Z);
                _currentSelectedLight.Position = newPosition;
                CheckCurrentSelectedLightIsContainedInSphere(_currentSelectedLight);
                _activeLightSourceOutline.Children.Clear();
                SetActiveLightSourceOutline(_currentSelectedLight);
            }
            catch (Exception ex)
            {
                // A failed parse or a failing containment check is only logged at debug level.
                // Because the position is written before the containment check, a failure in that
                // check leaves the light already moved.
                _logger.Debug(ex, MultiLang.ml.ml_string(486, "Light.Position.X received invalid position value"));
            }
        }

        /// <summary>
        /// Same steps as the X handler, applied to the Y coordinate.
        /// </summary>
        private void textBoxLightPositionY_TextChanged(object sender, EventArgs e)
        {
            if (!sender.Equals(textBoxLightPositionY)) return;
            if (textBoxLightPositionY.Text == string.Empty) return;
            if (_currentSelectedLight is null) return;

            textBoxLightPositionY.Text = ValidateTextBoxFloatInput(textBoxLightPositionY.Text);
            try
            {
                // "-75" becomes -0.75, keeping the light's current X and Z.
                var newPosition = new Vertex(_currentSelectedLight.Position.X, (float)(Convert.ToDouble(textBoxLightPositionY.Text) / 100.0 + 0.0), _currentSelectedLight.Position.Z);
                _currentSelectedLight.Position = newPosition;
                CheckCurrentSelectedLightIsContainedInSphere(_currentSelectedLight);
                _activeLightSourceOutline.Children.Clear();
                SetActiveLightSourceOutline(_currentSelectedLight);
            }
            catch (Exception ex)
            {
                _logger.Debug(ex, MultiLang.ml.ml_string(487, "Light.Position.Y received invalid position value"));
            }
        }

        /// <summary>
        /// Same steps as the X handler, applied to the Z coordinate.
        /// </summary>
        private void textBoxLightPositionZ_TextChanged(object sender, EventArgs e)
        {
            if (!sender.Equals(textBoxLightPositionZ)) return;
            if (textBoxLightPositionZ.Text == string.Empty) return;
            if (_currentSelectedLight is null) return;

            textBoxLightPositionZ.Text = ValidateTextBoxFloatInput(textBoxLightPositionZ.Text);
            try
            {
                // "1000" becomes 10.0, keeping the light's current X and Y.
                var newPosition = new Vertex(_currentSelectedLight.Position.X, _currentSelectedLight.Position.Y, (float)(Convert.ToDouble(textBoxLightPositionZ.Text) / 100.0 + 0.0));
                _currentSelectedLight.Position = newPosition;
                CheckCurrentSelectedLightIsContainedInSphere(_currentSelectedLight);
                _activeLightSourceOutline.Children.Clear();
                SetActiveLightSourceOutline(_currentSelectedLight);
            }
            catch (Exception ex)
            {
                _logger.Debug(ex, MultiLang.ml.ml_string(488, "Light.Position.Z received invalid position value"));
            }
        }

        /// <summary>
        /// Records the light's id on each sphere that reports containing it. Several spheres can
        /// take the same id, and a sphere that no longer contains the light keeps its old id.
        /// </summary>
        private void CheckCurrentSelectedLightIsContainedInSphere(LightExtension light)
        {
            var spheres = SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<SphereExtension>().ToList();

            foreach (var sphere in spheres)
            {
                // Convert.ToInt16 needs a light name that is a whole number within short range.
                // Any other name throws, which the position handlers catch and log.
                if (sphere.CheckIfLightIsContained(light))
                    sphere.ContainedLightId = Convert.ToInt16(light.Name);
            }
        }

        /// <summary>
        /// Adds five red lines from the light's position to _lightSourcesOutlines. One goes
        /// straight down in Z, and four slant down and out along -X, +X, -Y and +Y, each reaching
        /// the same depth L = RayLenghtLightOutline + Intensity / 5000.
        /// </summary>
        private void SetLightSourceOutline(LightExtension light)
        {
            // Example: with intensity 10000 the extra length is 2.0, so each ray reaches 2 units
            // further than with intensity 0.
            var outlineLine1 = new Line {Start = light.Position , End = new Vertex(light.Position.X, light.Position.Y, light.Position.Z - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000)))};
            outlineLine1.LineWidth = 1.0f;
            outlineLine1.Color = new GLColor(1, 0, 0, 1f);
            outlineLine1.IsEnabled = true;
            // All gizmo lines share one name, so they are told apart only by the group they sit
            // in.
            outlineLine1.Name = "LightSourceOutline";
            _lightSourcesOutlines.AddChild(outlineLine1);

            var outlineLine2 = new Line {Start = light.Position, End = new Vertex(light.Position.X - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000)), light.Position.Y, light.Position.Z - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000)))};
            outlineLine2.LineWidth = 1.0f;
            outlineLine2.Color = new GLColor(1, 0, 0, 1f);
            outlineLine2.IsEnabled = true;
            outlineLine2.Name = "LightSourceOutline";
            _lightSourcesOutlines.AddChild(outlineLine2);

            var outlineLine3 = new Line {Start = light.Position, End = new Vertex(light.Position.X + (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000)), light.Position.Y, light.Position.Z - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000)))};
            outlineLine3.LineWidth = 1.0f;
            outlineLine3.Color = new GLColor(1, 0, 0, 1f);
            outlineLine3.IsEnabled = true;
            outlineLine3.Name = "LightSourceOutline";
            _lightSourcesOutlines.AddChild(outlineLine3);

            var outlineLine4 = new Line { Start = light.Position, End = new Vertex(light.Position.X, light.Position.Y - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000)), light.Position.Z - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000))) };
            outlineLine4.LineWidth = 1.0f;
            outlineLine4.Color = new GLColor(1, 0, 0, 1f);
            outlineLine4.IsEnabled = true;
            outlineLine4.Name = "LightSourceOutline";
            _lightSourcesOutlines.AddChild(outlineLine4);

            var outlineLine5 = new Line { Start = light.Position, End = new Vertex(light.Position.X, light.Position.Y + (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000)), light.Position.Z - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000))) };
            outlineLine5.LineWidth = 1.0f;
            outlineLine5.Color = new GLColor(1, 0, 0, 1f);
            outlineLine5.IsEnabled = true;
            outlineLine5.Name = "LightSourceOutline";
            _lightSourcesOutlines.AddChild(outlineLine5);
        }

        /// <summary>
        /// Same five-line geometry as SetLightSourceOutline, but yellow (1,1,0) and added to
        /// _activeLightSourceOutline. Callers clear that group first so only the selected light is
        /// highlighted.
        /// </summary>
        private void SetActiveLightSourceOutline(LightExtension light)
        {
            var outlineLine1 = new Line { Start = light.Position, End = new Vertex(light.Position.X, light.Position.Y, light.Position.Z - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000))) };
            outlineLine1.LineWidth = 1.0f;
            outlineLine1.Color = new GLColor(1, 1, 0, 1f);
            outlineLine1.IsEnabled = true;
            outlineLine1.Name = "LightSourceOutline";
            _activeLightSourceOutline.AddChild(outlineLine1);

            var outlineLine2 = new Line { Start = light.Position, End = new Vertex(light.Position.X - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000)), light.Position.Y, light.Position.Z - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000))) };
            outlineLine2.LineWidth = 1.0f;
            outlineLine2.Color = new GLColor(1, 1, 0, 1f);
            outlineLine2.IsEnabled = true;
            outlineLine2.Name = "LightSourceOutline";
            _activeLightSourceOutline.AddChild(outlineLine2);

            var outlineLine3 = new Line { Start = light.Position, End = new Vertex(light.Position.X + (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000)), light.Position.Y, light.Position.Z - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000))) };
            outlineLine3.LineWidth = 1.0f;
            outlineLine3.Color = new GLColor(1, 1, 0, 1f);
            outlineLine3.IsEnabled = true;
            outlineLine3.Name = "LightSourceOutline";
            _activeLightSourceOutline.AddChild(outlineLine3);

            var outlineLine4 = new Line { Start = light.Position, End = new Vertex(light.Position.X, light.Position.Y - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000)), light.Position.Z - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000))) };
            outlineLine4.LineWidth = 1.0f;
            outlineLine4.Color = new GLColor(1, 1, 0, 1f);
            outlineLine4.IsEnabled = true;
            outlineLine4.Name = "LightSourceOutline";
            _activeLightSourceOutline.AddChild(outlineLine4);

            var outlineLine5 = new Line { Start = light.Position, End = new Vertex(light.Position.X, light.Position.Y + (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000)), light.Position.Z - (RayLenghtLightOutline + 1.0f * (light.Intensity / 5000))) };
            outlineLine5.LineWidth = 1.0f;
            outlineLine5.Color = new GLColor(1, 1, 0, 1f);
            outlineLine5.IsEnabled = true;
            outlineLine5.Name = "LightSourceOutline";
            _activeLightSourceOutline.AddChild(outlineLine5);
        }

        private void timerUpdateRayTracingProgress_Tick(object sender, EventArgs e)
        {
            // The footer stays up while rendering, image combining or a benchmark is running (the
            // footer timer ends the benchmark). The timer switches itself off once all have finished.
            if (SceneControlExtension.SceneRenderingIsRunning || _combiningLeftAndRightImages || _benchmarkIsRunning) return;

            // The footer is hidden before the timer switches itself off; a later render re-enables
            // the timer.
            InvisibleFooterPanel();
            timerUpdateRayTracingProgress.Enabled = false;
        }

        /// <summary>
        /// The Cardboard checkbox turns the three stereoscopic controls on or off together. Both
        /// branches call SwitchScreenFormat, and only the footer message differs.
        /// </summary>
        private void checkBoxActive3D_CheckedChanged(object sender, CheckBoxChangeEventArgs e)
        {
            buttonOutputCardboard.Enabled = checkBoxActiveCardboard.Checked;
            textBoxOutputStereoscopicDisortion.Enabled = checkBoxActiveCardboard.Checked;
            textBoxOutputStereoscopicCameraGap.Enabled = checkBoxActiveCardboard.Checked;

            if (checkBoxActiveCardboard.Checked)
            {
                SwitchScreenFormat();
                ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(591, "Width changed for Cardboard"));
            }
            else
            {
                SwitchScreenFormat();
                ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(592, "Width changed to regular"));
            }
        }

        /// <summary>
        /// Works as a toggle: while a render runs it asks to abort, otherwise it starts a render on
        /// a background worker.
        /// </summary>
        private void buttonRaytraceToFile_Click(object sender, EventArgs e)
        {
            if (SceneControlExtension.SceneRenderingIsRunning)
            {
                if (MessageBox.Show(
                        MultiLang.ml.ml_string(167, "Abort Rendering Process"),
                        MultiLang.ml.ml_string(168, "Abort"),
                        MessageBoxButtons.YesNo) == DialogResult.Yes)
                {
                    // IsRenderingToFile is cleared after the stop request, and only when the user
                    // answers Yes.
                    SceneControlExtension.StopRaytracing();
                    SceneControlExtension.IsRenderingToFile = false;
                }
            }
            else
            {
                ProcessMessageOnFooterPanel(MultiLang.ml.ml_string(169, "Ray Tracing to File is running"));
                // Starting the timer keeps the footer message alive until rendering and related
                // work finish, as timerUpdateRayTracingProgress_Tick checks.
                timerUpdateRayTracingProgress.Enabled = true;

                // With the description switch off, the overlay text is the empty string.
                SceneControlExtension.SceneSettings.TextOnImage = switchButtonDescriptionOnImage.Value ? textBoxImageDescription.Text : "";

                // Index 0 makes the output image the size of the current view.
                if (comboBoxRenderResolution.SelectedIndex == 0)
                {
                    AppSettings.RayTracingImageWidth = SceneControlExtension.Width;
                    AppSettings.RayTracingImageHeight = SceneControlExtension.Height;
                }

                // Choice between rendering every camera and only the current one.
                if (switchButtonRenderAllCameras.Value)
                {
                    backgroundWorkerRenderAllCameras.RunWorkerAsync();
                }
                else
                {
                    backgroundWorkerRenderSingleCamera.RunWorkerAsync();
                }
            }
        }

        /// <summary>
        /// Runs on a worker thread. It picks the output path and format, renders the current
        /// camera, and optionally stamps the logo once rendering is over.
        /// </summary>
        private void backgroundWorkerRenderSingleCamera_DoWork(object sender, DoWorkEventArgs e)
        {
            // The comparison ignores case, so "Corpora.JPG" also takes this branch and writes a
            // JPEG into the installation folder taken from the registry.
            if (textBoxFilename.Text.ToLower().Equals("corpora.jpg") || textBoxFilename.Text.ToLower().Equals("corpora"))
            {
                AppSettings.RayTracingImageFormat = ImageFormat.Jpeg;
                SceneControlExtension.SceneSettings.RayTracingImage = GetAppInstallationPathByUsingWindowsRegistry() + "corpora.jpg";
            }
            else
            {
                AppSettings.RayTracingImageFormat = ImageFormat.Png;
                // ImageFormat.Png.ToString() is "Png", lowercased to "png". Example: file name
                // "scene" gives RayTracingImageFolder + "scene.png".
                SceneControlExtension.SceneSettings.RayTracingImage = AppSettings.RayTracingImageFolder + textBoxFilename.Text + "." + AppSettings.RayTracingImageFormat.ToString().ToLower();
            }

            RaytraceToFile(SceneControlExtension.SceneControl.Scene.CurrentCamera);

            // The logo is added only when the switch is on and a logo path is set.
            if (switchButtonCompanyLogoOnImage.Value && _companyLogoPath != string.Empty)
            {
                do
                {
                } // Do nothing. Loop is needed. Else new thread does not have time to save image
                while (SceneControlExtension.SceneRenderingIsRunning);
                // Runs only after the spin loop, once SceneRenderingIsRunning is false, so the
                // logo is drawn onto a finished image.
                AddCompanyLogo(SceneControlExtension.SceneSettings.RayTracingImage, _companyLogoPath);
            }
        }

        /// <summary>
        /// Renders each LookAtCamera in the scene one after another, each to a numbered PNG in
        /// RayTracingImageFolder.
        /// </summary>
        private void backgroundWorkerRenderAllCameras_DoWork(object sender, DoWorkEventArgs e)
        {
            var cameras = SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<Camera>();
            // The counter starts at 1 and counts only LookAtCameras, so files run "scene_1.png",
            // "scene_2.png" with no gaps for skipped camera types.
            var cameraCount = 1;
            foreach (var camera in cameras)
            {
                if (camera is LookAtCamera currentCamera)
                {
                    AppSettings.RayTracingImageFormat = ImageFormat.Png;
                    SceneControlExtension.SceneSettings.RayTracingImage = AppSettings.RayTracingImageFolder + textBoxFilename.Text + "_" + cameraCount + "." + AppSettings.RayTracingImageFormat.ToString().ToLower();

                    RaytraceToFile(currentCamera);

                    // Because the next pass overwrites RayTracingImage, waiting here also keeps
                    // each render tied to its own file name.
                    do
                    {
                    } // Do nothing. Loop is needed. Else new thread does not have time to save image
                    while (SceneControlExtension.SceneRenderingIsRunning);
                    cameraCount++;
                }
            }
        }
    }
}
