/*
 * Handles the benchmark run's end, mailing the benchmark results, and keeping the scene's
 * LookAtCamera in step with the camera text boxes and field-of-view slider. Stopping a benchmark
 * writes the stopwatch time into one slot of _benchmarkResults, chosen by the selected scenario
 * item and _currentPreset, and the send button mails every slot as plain text over SMTP. The text
 * boxes show camera coordinates as scene units times 100, and the camera handlers divide by 100
 * when reading them back. The _comboBoxCurrentCameraIsChanging flag stops the slider handler from
 * acting while a camera switch fills the controls. Most handlers that edit the camera first
 * require StopPreviewRendering to return true and call SetCameraLight after the change.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using DevComponents.Editors;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Assets;
using SharpGL.SceneGraph.Cameras;
using SharpGL.SceneGraph.Effects;
using SharpGL.SceneGraph.Lighting;
using SharpGL.SceneGraph.Primitives;
using SharpGL.SceneGraph.Core;
using System.Linq.Expressions;
using System.Net.Mail;
using MultiLang;
using Newtonsoft.Json;
using SceneControlExtension;
using static System.String;
using System.Text;

namespace PelvaTor
{
    public partial class PelvaTor : Form
    {
        #region Cameras

        /// <summary>
        /// Ends a benchmark run by disabling its timer, stopping the stopwatch and clearing the
        /// running flag. A result is recorded only when _benchmarkFinishedSuccessful was set before
        /// this call.
        /// </summary>
        private void StopBenchmark()
        {
            timerBenchmark.Enabled = false;
            _benchmarkStopwatch.Stop();
            _benchmarkIsRunning = false;
            if (_benchmarkFinishedSuccessful)
            {
                // UpdateBenchmarkResults clears _benchmarkFinishedSuccessful, so calling
                // StopBenchmark again does not overwrite the stored time.
                UpdateBenchmarkResults();
            }
        }

        /// <summary>
        /// Stores "label + elapsed time" in a fixed slot of _benchmarkResults. Slots 11 to 43 go
        /// three per scenario, in the order 1a, 1b, 1c, 2, 3a, 3b, 4a, 4b, 4c, 5, 6, with presets 1
        /// to 3. For example, scenario 3b with preset 2 gives slot 26 + 1 = 27. A preset outside 1
        /// to 3, or a selected item not compared here, stores nothing.
        /// </summary>
        private void UpdateBenchmarkResults()
        {
            // SelectedItem is compared by reference against each scenario item, so at most one of
            // these blocks matches per call.
            if (comboBoxSceneForPresets.SelectedItem == comboItemScenario1a)
            {
                switch (_currentPreset)
                {
                    case 1:
                        // The label comes from ml.ml_string by its string id, and the TimeSpan is
                        // appended through its default ToString, for example "00:01:23.4567890".
                        _benchmarkResults[11] = ml.ml_string(442, $"Scenario 1a (preset 1) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 2:
                        _benchmarkResults[12] = ml.ml_string(443, $"Scenario 1a (preset 2) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 3:
                        _benchmarkResults[13] = ml.ml_string(444, $"Scenario 1a (preset 3) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                }
            }

            if (comboBoxSceneForPresets.SelectedItem == comboItemScenario1b)
            {
                switch (_currentPreset)
                {
                    case 1:
                        _benchmarkResults[14] = ml.ml_string(445, $"Scenario 1b (preset 1) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 2:
                        _benchmarkResults[15] = ml.ml_string(446, $"Scenario 1b (preset 2) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 3:
                        _benchmarkResults[16] = ml.ml_string(447, $"Scenario 1b (preset 3) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                }
            }

            if (comboBoxSceneForPresets.SelectedItem == comboItemScenario1c)
            {
                switch (_currentPreset)
                {
                    case 1:
                        _benchmarkResults[17] = ml.ml_string(448, $"Scenario 1c (preset 1) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 2:
                        _benchmarkResults[18] = ml.ml_string(449, $"Scenario 1c (preset 2) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 3:
                        _benchmarkResults[19] = ml.ml_string(450, $"Scenario 1c (preset 3) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                }
            }

            if (comboBoxSceneForPresets.SelectedItem == comboItemScenario2)
            {
                switch (_currentPreset)
                {
                    case 1:
                        _benchmarkResults[20] = ml.ml_string(451, $"Scenario 2 (preset 1)  OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 2:
                        _benchmarkResults[21] = ml.ml_string(452, $"Scenario 2 (preset 2)  OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 3:
                        _benchmarkResults[22] = ml.ml_string(453, $"Scenario 2 (preset 3)  OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                }
            }

            if (comboBoxSceneForPresets.SelectedItem == comboItemScenario3a)
            {
                switch (_currentPreset)
                {
                    case 1:
                        _benchmarkResults[23] = ml.ml_string(455, $"Scenario 3a (preset 1) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 2:
                        _benchmarkResults[24] = ml.ml_string(454, $"Scenario 3a (preset 2) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 3:
                        _benchmarkResults[25] = ml.ml_string(456, $"Scenario 3a (preset 3) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                }
            }

            if (comboBoxSceneForPresets.SelectedItem == comboItemScenario3b)
            {
                switch (_currentPreset)
                {
                    case 1:
                        _benchmarkResults[26] = ml.ml_string(457, $"Scenario 3b (preset 1) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 2:
                        _benchmarkResults[27] = ml.ml_string(458, $"Scenario 3b (preset 2) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 3:
                        _benchmarkResults[28] = ml.ml_string(459, $"Scenario 3b (preset 3) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                }
            }

            if (comboBoxSceneForPresets.SelectedItem == comboItemScenario4a)
            {
                switch (_currentPreset)
                {
                    case 1:
                        _benchmarkResults[29] = ml.ml_string(460, $"Scenario 4a (preset 1) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 2:
                        _benchmarkResults[30] = ml.ml_string(461, $"Scenario 4a (preset 2) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 3:
                        _benchmarkResults[31] = ml.ml_string(462, $"Scenario 4a (preset 3) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                }
            }

            if (comboBoxSceneForPresets.SelectedItem == comboItemScenario4b)
            {
                switch (_currentPreset)
                {
                    case 1:
                        _benchmarkResults[32] = ml.ml_string(463, $"Scenario 4b (preset 1) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 2:
                        _benchmarkResults[33] = ml.ml_string(464, $"Scenario 4b (preset 2) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 3:
                        _benchmarkResults[34] = ml.ml_string(465, $"Scenario 4b (preset 3) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                }
            }

            if (comboBoxSceneForPresets.SelectedItem == comboItemScenario4c)
            {
                switch (_currentPreset)
                {
                    case 1:
                        _benchmarkResults[35] = ml.ml_string(466, $"Scenario 4c (preset 1) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 2:
                        _benchmarkResults[36] = ml.ml_string(467, $"Scenario 4c (preset 2) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 3:
                        _benchmarkResults[37] = ml.ml_string(468, $"Scenario 4c (preset 3) OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                }
            }
            if (comboBoxSceneForPresets.SelectedItem == comboItemScenario5)
            {
                switch (_currentPreset)
                {
                    case 1:
                        _benchmarkResults[38] = ml.ml_string(469, $"Scenario 5 (preset 1)  OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 2:
                        _benchmarkResults[39] = ml.ml_string(470, $"Scenario 5 (preset 2)  OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 3:
                        _benchmarkResults[40] = ml.ml_string(471, $"Scenario 5 (preset 3)  OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                }
            }
            if (comboBoxSceneForPresets.SelectedItem == comboItemScenario6)
            {
                switch (_currentPreset)
                {
                    case 1:
                        _benchmarkResults[41] = ml.ml_string(472, $"Scenario 6 (preset 1)  OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 2:
                        _benchmarkResults[42] = ml.ml_string(473, $"Scenario 6 (preset 2)  OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                    case 3:
                        _benchmarkResults[43] = ml.ml_string(474, $"Scenario 6 (preset 3)  OverallDuration: ") + _benchmarkStopwatch.Elapsed;
                        break;
                }
            }

            // Clearing the flag here means each successful run is stored once. The next store
            // needs the flag set again.
            _benchmarkFinishedSuccessful = false;
        }


        /// <summary>
        /// Sends one plain-text message whose body has one line per entry of _benchmarkResults, in
        /// slot order.
        /// </summary>
        private void buttonBenchmarkSendResults_Click(object sender, EventArgs e)
        {
            try
            {
                // Any failure while building or sending the message, such as a network, host or
                // credential error, ends in the catch below and shows the same message box.
                using (MailMessage mailMessage = new MailMessage())
                {
                    mailMessage.To.Add("bugtracking@render-support.example");
                    mailMessage.Subject = ml.ml_string(475, "PelvaTor Benchmark Report");
                    mailMessage.From = new MailAddress("bugtracking@render-support.example");
                    mailMessage.IsBodyHtml = false;

                    StringBuilder s = new StringBuilder();
                    // Unfilled slots are null, and StringBuilder.AppendLine(null) writes only a
                    // line break, so gaps show up as blank lines in the body.
                    foreach (string resultLine in _benchmarkResults)
                    {
                        s.AppendLine(resultLine);
                    }

                    mailMessage.Body = s.ToString();

                    using (SmtpClient smtpClient = new SmtpClient())
                    {
                        // The password is the "SmtpPassword" entry of config.json, which ships without it.
                        smtpClient.Credentials = new System.Net.NetworkCredential("bugtracking@render-support.example", Convert.ToString(AppSettings.GetValueByKey("SmtpPassword")));
                        smtpClient.Host = "smtp.render-support.example";
                        // The send is synchronous, so the UI thread waits until SMTP accepts or
                        // rejects the message.
                        smtpClient.Send(mailMessage);
                    }
                }
            }
            catch (Exception)
            {
                MessageBox.Show(ml.ml_string(235, "No Internet Connection, message could not be sent"));
            }
        }

        /// <summary>
        /// Occurs when the selection of the comboBoxCameras combo box is changed.
        /// Sets the Camera parameters on the GUI for Viewer camera parameters.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void comboBoxCameras_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Nothing changes while preview rendering cannot be stopped, and the camera selection
            // is left as it was.
            if (!StopPreviewRendering()) return;
            // Setting the slider's Value below can raise sliderCameraFieldOfView_ValueChanged.
            // This flag makes that handler return early, so the slider does not write a rounded
            // field of view back to the camera.
            _comboBoxCurrentCameraIsChanging = true;
            // Cameras are matched by name against the sender's selected item. If several
            // LookAtCameras share that name, each one is applied in turn, and the last one becomes
            // the current camera.
            foreach (var cam in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<Camera>())
            {
                // The sender is cast to ComboBoxItem, so both combo boxes that use this handler
                // must be of that type.
                if (cam is LookAtCamera && cam.Name == ((ComboBoxItem)sender).SelectedItem.ToString())
                {
                    var checkCam = cam as LookAtCamera;
                    // Values are scaled by 100 without truncation here. For example, a position X
                    // of 1.234 shows as about 123.4. The timer and button handlers truncate to
                    // whole numbers instead.
                    textBoxCameraPositionX.Text =
                        (checkCam.Position.X * 100)
                        .ToString(AppSettings.CurrentCulture);
                    textBoxCameraPositionY.Text =
                        (checkCam.Position.Y * 100)
                        .ToString(AppSettings.CurrentCulture);
                    textBoxCameraPositionZ.Text =
                        (checkCam.Position.Z * 100)
                        .ToString(AppSettings.CurrentCulture);

                    textBoxCameraTargetX.Text =
                        (checkCam.Target.X * 100)
                        .ToString(AppSettings.CurrentCulture);
                    textBoxCameraTargetY.Text =
                        (checkCam.Target.Y * 100)
                        .ToString(AppSettings.CurrentCulture);
                    textBoxCameraTargetZ.Text =
                        (checkCam.Target.Z * 100)
                        .ToString(AppSettings.CurrentCulture);

                    // Convert.ToInt32 rounds to the nearest whole number for the slider position,
                    // while the slider's Text keeps the exact field of view.
                    sliderCameraFieldOfView.Value = Convert.ToInt32(checkCam.FieldOfView);
                    sliderCameraFieldOfView.Text = checkCam.FieldOfView
                        .ToString(AppSettings.CurrentCulture);

                    SceneControlExtension.SceneControl.Scene.CurrentCamera = checkCam;
                    SetCameraLight();
                }
            }
            // The flag is cleared even when no camera matched, so later slider moves act on the
            // current camera again.
            _comboBoxCurrentCameraIsChanging = false;
        }

        /// <summary>
        /// Occurs when the selection of the comboBoxViewerCameras combo box is changed.
        /// Sets the Camera parameters on the GUI for Viewer camera parameters.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void comboBoxViewerCameras_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Both combo boxes share one handler. The lookup reads the sender's SelectedItem.
            comboBoxCameras_SelectedIndexChanged(sender, e);
        }

        /// <summary>
        /// Occurs on each tick of the timerUpdateCurrentCameraValue timer.
        /// This is triggered every x milliseconds and updates the Camera Values on the GUI.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void timerUpdateCurrentCameraValue_Tick(object sender, EventArgs e)
        {
            // Update Current Camera
            if (SceneControlExtension.SceneControl.Scene.CurrentCamera is LookAtCamera camera &&
                SceneControlExtension.MouseMovedCamera)
            {
                // The text boxes are refreshed only after SceneControlExtension reports a mouse
                // move of the camera. The int cast truncates toward zero. For example, 1.239
                // becomes 123, and -0.015 becomes -1.
                textBoxCameraPositionX.Text =
                    ((int)(camera.Position.X * 100))
                    .ToString(AppSettings.CurrentCulture);
                textBoxCameraPositionY.Text =
                    ((int)(camera.Position.Y * 100))
                    .ToString(AppSettings.CurrentCulture);
                textBoxCameraPositionZ.Text =
                    ((int)(camera.Position.Z * 100))
                    .ToString(AppSettings.CurrentCulture);

                textBoxCameraTargetX.Text =
                    ((int)(camera.Target.X * 100))
                    .ToString(AppSettings.CurrentCulture);
                textBoxCameraTargetY.Text =
                    ((int)(camera.Target.Y * 100))
                    .ToString(AppSettings.CurrentCulture);
                textBoxCameraTargetZ.Text =
                    ((int)(camera.Target.Z * 100))
                    .ToString(AppSettings.CurrentCulture);

                sliderCameraFieldOfView.Text =
                    camera.FieldOfView.ToString(AppSettings.CurrentCulture);
                // This assignment is not guarded by _comboBoxCurrentCameraIsChanging. If it raises
                // the slider's ValueChanged, that handler writes the whole-number slider value
                // back to camera.FieldOfView.
                sliderCameraFieldOfView.Value = Convert.ToInt32(camera.FieldOfView);

                // Clearing the flag means later ticks do nothing until the next mouse move sets it
                // again.
                SceneControlExtension.MouseMovedCamera = false;
            }
        }

        /// <summary>
        /// Occurs when the buttonAddCamera button is clicked.
        /// Adds a new camera to the current scene with the settings of the current Camera.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonAddCamera_Click(object sender, EventArgs e)
        {
            // Looks for the folder named "Scene Cameras" anywhere in the scene tree. If several
            // match, the last one found is used. If none match, the new camera is never added to
            // the scene tree (see the null-conditional call at the end).
            var folders = SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<Folder>();
            Folder camerasFolder = null;
            foreach (Folder childFolder in folders)
            {
                if (childFolder.Name == "Scene Cameras")
                {
                    camerasFolder = childFolder;
                }
            }
            var cameras = SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<Camera>();
            // The new camera is created in every case. If no camera matches the combo selection, a
            // default LookAtCamera with no copied settings still becomes the current camera.
            var newCamera = new LookAtCamera();

            // The traversal is turned into an array once, so Count below does not walk the scene
            // tree again.
            var sceneControlCameras = cameras as Camera[] ?? cameras.ToArray();
            foreach (var cam in sceneControlCameras)
            {
                if (cam is LookAtCamera && cam.Name == comboBoxCameras.SelectedItem.ToString())
                {
                    var checkCam = cam as LookAtCamera;
                    // The name is the camera count plus one. For example, with 3 cameras in the
                    // scene, the new camera is named "4".
                    newCamera.Name = (sceneControlCameras.Count() + 1).ToString();
                    // Position, target, field of view and clip planes are taken from the camera
                    // selected in comboBoxCameras.
                    newCamera.Position = checkCam.Position;
                    newCamera.Target = checkCam.Target;
                    newCamera.FieldOfView = checkCam.FieldOfView;
                    newCamera.Near = checkCam.Near;
                    newCamera.Far = checkCam.Far;

                    var comboItemCamera = new ComboItem
                    {
                        FontName = "Segoe UI",
                        FontSize = 12f,
                        TextAlignment = StringAlignment.Center,
                        TextLineAlignment = StringAlignment.Center,
                        Text = newCamera.Name
                    };

                    // The new item is added and selected in comboBoxCameras only, not in the
                    // viewer camera combo box.
                    comboBoxCameras.Items.Add(comboItemCamera);
                    comboBoxCameras.SelectedItem = comboItemCamera;
                }
            }
            // The new camera becomes current before it is attached to the folder.
            SceneControlExtension.SceneControl.Scene.CurrentCamera = newCamera;
            camerasFolder?.AddChild(newCamera);
        }

        /// <summary>
        /// Occurs when the Value is changed of the sliderCameraFieldOfView slider.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void sliderCameraFieldOfView_ValueChanged(object sender, EventArgs e)
        {
            // The preview check comes first, so a rejected stop leaves the camera unchanged. The
            // flag check then ignores value changes made while a camera switch fills the controls.
            if (!StopPreviewRendering()) return;
            if (_comboBoxCurrentCameraIsChanging) return;

            if (SceneControlExtension.SceneControl.Scene.CurrentCamera is LookAtCamera camera)
            {
                // The slider gives whole numbers, so any fractional field of view is replaced by
                // the slider's integer value.
                camera.FieldOfView = sliderCameraFieldOfView.Value;
                sliderCameraFieldOfView.Text = sliderCameraFieldOfView.Value
                    .ToString(AppSettings.CurrentCulture);
            }

            // SetCameraLight runs even when the current camera is not a LookAtCamera.
            SetCameraLight();
        }

        /// <summary>
        /// Occurs on key press and sets the current camera to the new values.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ChangeCurrentCameraValues(object sender, KeyEventArgs e)
        {
            // Runs on key events from the camera text boxes. Each box is passed through
            // ValidateTextBoxFloatInput and written back before the values are parsed.
            if (!StopPreviewRendering()) return;
            textBoxCameraPositionX.Text = ValidateTextBoxFloatInput(textBoxCameraPositionX.Text);
            textBoxCameraPositionY.Text = ValidateTextBoxFloatInput(textBoxCameraPositionY.Text);
            textBoxCameraPositionZ.Text = ValidateTextBoxFloatInput(textBoxCameraPositionZ.Text);

            textBoxCameraTargetX.Text = ValidateTextBoxFloatInput(textBoxCameraTargetX.Text);
            textBoxCameraTargetY.Text = ValidateTextBoxFloatInput(textBoxCameraTargetY.Text);
            textBoxCameraTargetZ.Text = ValidateTextBoxFloatInput(textBoxCameraTargetZ.Text);

            if (SceneControlExtension.SceneControl.Scene.CurrentCamera is LookAtCamera camera)
            {
                try
                {
                    // Text values are divided by 100 to get scene units. For example, "250"
                    // becomes 2.5.
                    camera.Position = new Vertex(
                        (float)Convert.ToDouble(textBoxCameraPositionX.Text) / 100,
                        (float)Convert.ToDouble(textBoxCameraPositionY.Text) / 100,
                        (float)Convert.ToDouble(textBoxCameraPositionZ.Text) / 100);

                    // Position is assigned before Target is parsed. If only a target box fails to
                    // parse, the new position is kept and the old target stays.
                    camera.Target = new Vertex((float)Convert.ToDouble(textBoxCameraTargetX.Text) / 100,
                        (float)Convert.ToDouble(textBoxCameraTargetY.Text) / 100,
                        (float)Convert.ToDouble(textBoxCameraTargetZ.Text) / 100);

                    // SetCameraLight runs only after both vertices are assigned. A parse failure
                    // skips it.
                    SetCameraLight();
                }
                catch (Exception)
                {
                    // ignored, keep going
                }
            }
        }

        /// <summary>
        /// Occurs on click and sets the current camera to default values.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonCameraResetToDefault_Click(object sender, EventArgs e)
        {
            // Restores the stored default position, target and field of view, then shows them in
            // the GUI with the same truncated scaling as the timer.
            if (!StopPreviewRendering()) return;
            if (SceneControlExtension.SceneControl.Scene.CurrentCamera is LookAtCamera camera)
            {
                camera.Position = _defaultCameraPosition;
                camera.Target = _defaultCameraTarget;
                camera.FieldOfView = _defaultFieldOfView;

                textBoxCameraPositionX.Text =
                    ((int)(camera.Position.X * 100))
                    .ToString(AppSettings.CurrentCulture);
                textBoxCameraPositionY.Text =
                    ((int)(camera.Position.Y * 100))
                    .ToString(AppSettings.CurrentCulture);
                textBoxCameraPositionZ.Text =
                    ((int)(camera.Position.Z * 100))
                    .ToString(AppSettings.CurrentCulture);

                textBoxCameraTargetX.Text =
                    ((int)(camera.Target.X * 100))
                    .ToString(AppSettings.CurrentCulture);
                textBoxCameraTargetY.Text =
                    ((int)(camera.Target.Y * 100))
                    .ToString(AppSettings.CurrentCulture);
                textBoxCameraTargetZ.Text =
                    ((int)(camera.Target.Z * 100))
                    .ToString(AppSettings.CurrentCulture);
                sliderCameraFieldOfView.Text =
                    camera.FieldOfView
                        .ToString(AppSettings.CurrentCulture);
                // As in the timer handler, setting Value here can raise the slider handler, which
                // writes the rounded value back to the camera.
                sliderCameraFieldOfView.Value = Convert.ToInt32(camera.FieldOfView);
            }

            SetCameraLight();
        }

        /// <summary>
        /// Occurs on click and sets the current camera to a side view of the scene.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonCameraSetSideView_Click(object sender, EventArgs e)
        {
            // Places the camera beside the scene's bounding box so that it looks along the
            // negative X axis toward the plane X = 0.
            if (!StopPreviewRendering()) return;
            if (SceneControlExtension.SceneControl.Scene.CurrentCamera is LookAtCamera camera)
            {
                // The scene extents come from the minimum and maximum vertices that
                // SceneControlExtension reports for the whole scene.
                Vertex min = SceneControlExtension.GetMinimalSceneVertex();
                Vertex max = SceneControlExtension.GetMaximalSceneVertex();

                var height = Math.Abs(max.Y - min.Y);
                var length = Math.Abs(max.Z - min.Z);

                // The camera sits on the +X axis at 2.5 times the larger of the Y and Z extents.
                // For example, with height 4 and length 10, X = 25. Y is the vertical centre. Z is
                // the centre of the Z range.
                camera.Position = new Vertex(
                    length > height ? length * 2.5f : height * 2.5f,
                    min.Y + height / 2,
                    min.Z + length / 2);


                // The target keeps the position's Y and Z, so the line of sight stays parallel to
                // the X axis. In the example above, the camera at X 25 looks at the same Y and Z
                // at X 0, 25 units away.
                camera.Target = new Vertex(0, camera.Position.Y, camera.Position.Z);

                // The field of view returns to the default, so the 2.5 distance factor is always
                // applied with the same viewing angle.
                camera.FieldOfView = _defaultFieldOfView;

                // The text boxes show the new values truncated to whole numbers after scaling by
                // 100.
                textBoxCameraPositionX.Text =
                    ((int)(camera.Position.X * 100))
                    .ToString(AppSettings.CurrentCulture);
                textBoxCameraPositionY.Text =
                    ((int)(camera.Position.Y * 100))
                    .ToString(AppSettings.CurrentCulture);
                textBoxCameraPositionZ.Text =
                    ((int)(camera.Position.Z * 100))
                    .ToString(AppSettings.CurrentCulture);

                textBoxCameraTargetX.Text =
                    ((int)(camera.Target.X * 100))
                    .ToString(AppSettings.CurrentCulture);
                textBoxCameraTargetY.Text =
                    ((int)(camera.Target.Y * 100))
                    .ToString(AppSettings.CurrentCulture);
                textBoxCameraTargetZ.Text =
                    ((int)(camera.Target.Z * 100))
                    .ToString(AppSettings.CurrentCulture);
                sliderCameraFieldOfView.Text =
                    camera.FieldOfView
                        .ToString(AppSettings.CurrentCulture);
                sliderCameraFieldOfView.Value = Convert.ToInt32(camera.FieldOfView);
            }

            // SetCameraLight runs even when the current camera is not a LookAtCamera and nothing
            // was moved.
            SetCameraLight();
        }

        #endregion
    }
}
