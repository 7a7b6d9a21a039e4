using System;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using CoreExtension.ImportContainer;
using CoreExtension.PrimitivesExtension;
using DevComponents.DotNetBar;
using SharpGL.SceneGraph.Cameras;
using Xunit;

namespace PelvaTor.Tests
{
    /// <summary>
    /// Issue 17: the rules and branches the viewer's jobs rest on, run on scenes made from the
    /// sample export (observer window) or saved as a viewer project (viewer window).
    /// </summary>
    [Collection("PelvaTor")]
    public class ViewerSlipTests
    {
        private static T Field<T>(object o, string name) => PelvaTorRun.Get<T>(o, name);

        private static PolygonContainer Part(global::PelvaTor.PelvaTor form, string name) =>
            form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>().Single(c => c.Name == name);

        private static string[] PartNames(global::PelvaTor.PelvaTor form) =>
            form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>().Select(c => c.Name).OrderBy(n => n).ToArray();

        private static void Choose(global::PelvaTor.PelvaTor form, string element)
        {
            Field<ComboBoxItem>(form, "comboBoxSceneElements").SelectedItem = element;
            PelvaTorRun.Pump();
        }

        /// <summary>A ribbon button clicked as the user clicks it (through its Click event).</summary>
        private static void Click(BaseItem item) =>
            typeof(BaseItem).GetMethod("RaiseClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(item, null);

        /// <summary>
        /// Answers the next file dialog with the path, as a user types it. Mono's dialog opens in
        /// the folder it remembers or on the desktop; where neither exists it says so (answered
        /// with OK), so the desktop of this process is the path's folder.
        /// </summary>
        private static void AnswerFileDialog(string path)
        {
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Path.GetDirectoryName(path));
            var timer = new Timer { Interval = 300 };
            var seen = false;
            timer.Tick += (s, e) =>
            {
                var forms = Application.OpenForms.Cast<Form>().ToList();
                var box = forms.FirstOrDefault(f => f.GetType().Name.Contains("MessageBox"));
                if (box != null) { box.DialogResult = DialogResult.OK; return; }
                var dialog = forms.FirstOrDefault(f => f.GetType().Name == "DialogForm");
                if (dialog == null)
                {
                    if (seen) timer.Stop();
                    return;
                }
                seen = true;
                dialog.Controls.OfType<ComboBox>().First(c => c.GetType() == typeof(ComboBox) && c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
                var button = dialog.Controls.OfType<Button>().First(b => b.Text == "Open" || b.Text == "Save");
                dialog.BeginInvoke(new Action(button.PerformClick));
            };
            timer.Start();
        }

        /// <summary>Opens the observer on the sample export, changed by the edit, in a fresh folder.</summary>
        private static global::PelvaTor.PelvaTor Open(out string folder, Func<string, string> edit = null)
        {
            folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            var file = Path.Combine(folder, "OGL.xml");
            if (edit != null) File.WriteAllText(file, edit(File.ReadAllText(file)));
            return PelvaTorRun.OpenObserver(file);
        }

        [Fact]
        public void AnExportHeldOpenByItsWriterIsLoadedAfterTheTenSecondWait()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            var file = Path.Combine(folder, "OGL.xml");
            // The exporter keeps the file open (others may read it) the whole time.
            using (new FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                var started = DateTime.Now;
                var form = PelvaTorRun.OpenObserver(file);
                try
                {
                    Assert.InRange((DateTime.Now - started).TotalSeconds, 9, 40);
                    Assert.Equal(new[] { "Boden3", "Deckel4", "Seite links1", "Seite rechts2" }, PartNames(form));
                }
                finally { form.Dispose(); }
            }
        }

        /// <summary>
        /// Issue 34: the viewer's Load cancelled right after the start. Issue 24: the viewer with a
        /// scene, then a broken .xml, .TRayX and .json; issue 29: files that are read but hold no
        /// scene (another root, a JSON cut after a value); issue 34: a Session without a Kamera
        /// (empty, or with parts). Each load asks about the file log and opens no crash report
        /// (whose Close would end the program); a good scene loads afterwards.
        /// </summary>
        [Fact]
        public void ABrokenSceneChosenForLoadingLeavesTheViewerRunningWithTheShownScene()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var folder = PelvaTorRun.NewSceneFolder();
            var broken = new[] { "kaputt.xml", "kaputt.TRayX", "kaputt.json", "liste.xml", "liste.json", "abgeschnitten.json", "leer.xml", "ohneKamera.xml" }.Select(n => Path.Combine(folder, n)).ToArray();
            File.WriteAllText(broken[0], "<Session><Kamera X=\"2000\"");
            File.WriteAllText(broken[1], "<TRayScene><Tree>");
            File.WriteAllText(broken[2], "{\"TRayScene\": {\"Tree\": ");
            File.WriteAllText(broken[3], "<Einkaufsliste><Milch>1</Milch></Einkaufsliste>");
            File.WriteAllText(broken[4], "{\"Einkaufsliste\": {\"Milch\": \"1\"}}");
            File.WriteAllText(broken[5], "{ \"TRayScene\": { \"CurrentCamera\": { \"@Name\": \"Camera\", ");
            File.WriteAllText(broken[6], "<Session/>");
            File.WriteAllLines(broken[7], File.ReadAllLines(Path.Combine(folder, "OGL.xml")).Where(l => !l.StartsWith("<Kamera")));
            var again = Path.Combine(folder, "wieder.xml");
            File.Copy(Path.Combine(folder, "OGL.xml"), again);
            var viewer = new global::PelvaTor.PelvaTor(true);
            viewer.Show();
            try
            {
                Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", folder);
                PelvaTorRun.AnswerFileDialogs(new[] { null, Path.Combine(folder, "OGL.xml") }.Concat(broken).Concat(new[] { again }).ToArray());
                var questions = PelvaTorRun.AnswerMessageBoxes(DialogResult.No);
                Click(Field<ButtonItem>(viewer, "buttonItemViewerLoad"));
                PelvaTorRun.Call(viewer, "buttonItemLoad_Click", null, EventArgs.Empty);
                var elements = Field<ComboBoxItem>(viewer, "comboBoxSceneElements").Items.Cast<object>().ToArray();
                foreach (var _ in broken)
                    PelvaTorRun.Call(viewer, "buttonItemLoad_Click", null, EventArgs.Empty);

                Assert.Equal(Enumerable.Repeat("File reading error", broken.Length), questions);
                Assert.Empty(Application.OpenForms.OfType<Forms.SendCrashReport>());
                Assert.True(viewer.Visible);
                Assert.Equal(new[] { "Boden3", "Deckel4", "Seite links1", "Seite rechts2" }, PartNames(viewer));
                Assert.Equal(elements, Field<ComboBoxItem>(viewer, "comboBoxSceneElements").Items.Cast<object>());
                Assert.Equal("PelvaTor - " + Path.Combine(folder, "OGL.xml"), viewer.Text);

                PelvaTorRun.Call(viewer, "buttonItemLoad_Click", null, EventArgs.Empty);
                Assert.Equal(broken.Length, questions.Count);
                Assert.Equal(new[] { "Boden3", "Deckel4", "Seite links1", "Seite rechts2" }, PartNames(viewer));
                Assert.Equal("PelvaTor - " + again, viewer.Text);
            }
            finally
            {
                foreach (var report in Application.OpenForms.OfType<Forms.SendCrashReport>().ToList())
                    report.Dispose();
                viewer.Dispose();
            }
        }

        [Fact]
        public void WithAnInteriorLoadedTheVisibilitySwitchHidesOnlyTheChosenElementOrGroup()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out var folder);
            try
            {
                AnswerFileDialog(Path.Combine(folder, "hocker.obj"));
                PelvaTorRun.Call(form, "buttonAddInterior_Click", null, EventArgs.Empty);
                var stool = form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<ObjContainer>().Single();
                var seat = stool.ObjPolygonGroups.Single();
                var visible = Field<SwitchButtonItem>(form, "switchButtonSceneElementVisibility");

                Choose(form, "Boden3");
                visible.Value = false;
                PelvaTorRun.Pump();
                Assert.False(Part(form, "Boden3").IsEnabled);
                Assert.True(stool.IsEnabled && seat.IsEnabled);

                Choose(form, seat.ObjGroupName);
                Assert.True(visible.Value);
                visible.Value = false;
                PelvaTorRun.Pump();
                Assert.False(seat.IsEnabled);
                Assert.True(stool.IsEnabled);
                Assert.False(Part(form, "Boden3").IsEnabled);
                Assert.True(Part(form, "Deckel4").IsEnabled);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void TheCabinetListHoldsEveryCabinetButCabinet0AlsoAfterHidingOne()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            // The frame stays in cabinet 0, the top goes to cabinet 1, a stool (a copy of the
            // floor) stands in cabinet 10.
            var form = Open(out _, xml =>
            {
                xml = xml.Replace("Name=\"Deckel4\" Tag=\"\" ID=\"1\" CabinetID=\"0\"", "Name=\"Deckel4\" Tag=\"\" ID=\"1\" CabinetID=\"1\"");
                var floor = xml.Substring(xml.IndexOf("<Element Name=\"Boden3\""));
                floor = floor.Substring(0, floor.IndexOf("</Element>") + "</Element>".Length);
                return xml.Replace("</Session>", floor.Replace("Boden3", "Hocker5").Replace("CabinetID=\"0\"", "CabinetID=\"10\"") + "\n</Session>");
            });
            try
            {
                var cabinets = Field<ComboBoxItem>(form, "comboBoxCabinets");
                Func<string[]> listed = () => cabinets.Items.Cast<object>().Select(i => i.ToString()).OrderBy(n => n).ToArray();
                Assert.Equal(new[] { "Cabinet1", "Cabinet10" }, listed());

                cabinets.SelectedItem = "Cabinet10";
                Field<SwitchButtonItem>(form, "switchButtonCabinetVisibilty").Value = false;
                PelvaTorRun.Pump();
                Assert.Equal(new[] { "Cabinet1", "Cabinet10" }, listed());
                Assert.False(Part(form, "Hocker5").Parent.IsEnabled);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void APositionBoxLeftEmptyMovesNothingUntilItHoldsANumberAgain()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            // The top goes to cabinet 1.
            var form = Open(out var folder, xml => xml.Replace("Name=\"Deckel4\" Tag=\"\" ID=\"1\" CabinetID=\"0\"", "Name=\"Deckel4\" Tag=\"\" ID=\"1\" CabinetID=\"1\""));
            try
            {
                Field<ComboBoxItem>(form, "comboBoxCabinets").SelectedItem = "Cabinet1";
                PelvaTorRun.Pump();
                Field<TextBoxItem>(form, "textBoxCabinetPosX").Text = "";
                Field<TextBoxItem>(form, "textBoxCabinetPosY").Text = "50";
                Field<TextBoxItem>(form, "textBoxCabinetPosX").Text = "100";
                var cabinet = form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<CoreExtension.CoreExtension.BoundingContainer>().Single(c => c.Name == "Cabinet1");
                Assert.Equal(new[] { 1f, 0.5f, 0f }, new[] { cabinet.Offset.X, cabinet.Offset.Y, cabinet.Offset.Z });

                // The same in an interior's position boxes.
                AnswerFileDialog(Path.Combine(folder, "hocker.obj"));
                PelvaTorRun.Call(form, "buttonAddInterior_Click", null, EventArgs.Empty);
                Field<ComboBoxItem>(form, "comboBoxSelectInterior").SelectedIndex = 0;
                PelvaTorRun.Pump();
                Field<TextBoxItem>(form, "textBoxInteriorPositionX").Text = "";
                Field<TextBoxItem>(form, "textBoxInteriorPositionY").Text = "50";
                Field<TextBoxItem>(form, "textBoxInteriorPositionX").Text = "100";
                var stool = form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<ObjContainer>().Single();
                Assert.Equal(new[] { 1f, 0.5f }, new[] { stool.Offset.X, stool.Offset.Y });
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void ChoosingAnElementKeepsItsTextureAndTheRotationSliderTurnsIt()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out _);
            try
            {
                Choose(form, "Deckel4");
                // Showing the element's values runs no background removal.
                Assert.True(Field<SliderItem>(form, "sliderTextureAlpha").Enabled);
                Assert.All(Part(form, "Deckel4").Polygons, p => Assert.False(p.MaterialExt.HasVaryingAlphaChannelValues));

                Field<SliderItem>(form, "sliderTextureRotation").Value = 45;
                PelvaTorRun.Pump();
                Assert.Equal(45f, Part(form, "Deckel4").Polygons.Last().MaterialExt.LinearTransformation.RotateX);
                Assert.Equal(0f, Part(form, "Boden3").Polygons.Last().MaterialExt.LinearTransformation.RotateX);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void RemovingATextureGroupLeavesItsElementsTheirOwnOffset()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out _);
            try
            {
                // Two groups: the sides and the top.
                PelvaTorRun.Call(form, "buttonItemNewTextureGroup_Click", null, EventArgs.Empty);
                var groupForm = Application.OpenForms.OfType<Forms.CreateTextureGroupForm>().Single();
                foreach (var group in new[] { new[] { "Korpus", "Seite links1", "Seite rechts2" }, new[] { "Deckel", "Deckel4" } })
                {
                    Field<TextBox>(groupForm, "textBoxNewGroupName").Text = group[0];
                    PelvaTorRun.Call(groupForm, "buttonAddNewGroup_Click", null, EventArgs.Empty);
                    var list = Field<ListBox>(groupForm, "listBoxSceneElements");
                    foreach (var element in group.Skip(1))
                        list.SelectedItems.Add(element);
                    PelvaTorRun.Call(groupForm, "buttonAddToGroup_Click", null, EventArgs.Empty);
                }
                groupForm.Close();
                PelvaTorRun.Pump();

                Choose(form, "Seite links1");
                Field<TextBoxItem>(form, "textBoxTextureOffsetX").Text = "0.25";
                Choose(form, "Deckel4");
                Field<TextBoxItem>(form, "textBoxTextureOffsetX").Text = "0.5";
                PelvaTorRun.Pump();
                Assert.Equal(0.25f, Part(form, "Seite rechts2").Polygons.Last().MaterialExt.LinearTransformation.TranslateX);

                PelvaTorRun.Call(form, "buttonItemNewTextureGroup_Click", null, EventArgs.Empty);
                groupForm = Application.OpenForms.OfType<Forms.CreateTextureGroupForm>().Single();
                Field<ComboBox>(groupForm, "comboBoxTextureGroups").SelectedItem = "Korpus";
                PelvaTorRun.Call(groupForm, "buttonRemoveGroup_Click", null, EventArgs.Empty);
                groupForm.Close();
                PelvaTorRun.Pump();

                Assert.Equal(new[] { "Deckel" }, form.TextureGroups.Keys.ToArray());
                foreach (var side in new[] { "Seite links1", "Seite rechts2" })
                    Assert.All(new[] { Part(form, side).Polygons.First(), Part(form, side).Polygons.Last() },
                        p => Assert.Equal(0.25f, p.MaterialExt.LinearTransformation.TranslateX));
                Assert.Equal(0.5f, Part(form, "Deckel4").Polygons.Last().MaterialExt.LinearTransformation.TranslateX);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void AStereoImageAtTheViewportResolutionHasTheViewsSize()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out var folder);
            try
            {
                Assert.Equal(0, Field<ComboBoxItem>(form, "comboBoxRenderResolution").SelectedIndex);
                form.AppSettings.RayTracingImageFolder = folder + Path.DirectorySeparatorChar;
                form.SceneControlExtension.SceneSettings.MultiSampling = 1;
                Field<TextBoxItem>(form, "textBoxFilename").Text = "stereo";

                PelvaTorRun.Call(form, "buttonOutputStereoscopicLR_Click", null, EventArgs.Empty);

                var combined = Path.Combine(folder, "stereo_Stereo3D." + form.AppSettings.RayTracingImageFormat);
                Assert.True(PelvaTorRun.WaitFor(() => File.Exists(combined) && !Field<bool>(form, "_combiningLeftAndRightImages"), 180, PelvaTorRun.Pump), "no stereo image");
                // Left and right view side by side, each the size of the view.
                using (var both = new System.Drawing.Bitmap(combined))
                    Assert.Equal(new System.Drawing.Size(2 * form.SceneControlExtension.Width, form.SceneControlExtension.Height), both.Size);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void ACardboardGapThatIsNoWholeNumberIsRefusedBeforeRendering()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out var folder);
            try
            {
                var background = form.AppSettings.RayTracingBackColor;
                form.AppSettings.RayTracingImageFolder = folder + Path.DirectorySeparatorChar;
                Field<CheckBoxItem>(form, "checkBoxActiveCardboard").Checked = true;
                Field<ComboBoxItem>(form, "comboBoxRenderResolution").SelectedIndex = 1;
                Field<TextBoxItem>(form, "textBoxOutputStereoscopicCameraGap").Text = "2.5";
                PelvaTorRun.Pump();

                PelvaTorRun.Call(form, "buttonOutputCardboard_Click", null, EventArgs.Empty);
                PelvaTorRun.WaitFor(() => false, 1, PelvaTorRun.Pump);

                Assert.False(Field<BackgroundWorker>(form, "backgroundWorkerCardboard").IsBusy);
                Assert.Equal("Cardboard camera gap is invalid", Field<LabelX>(form, "labelFooterMessage").Text);
                Assert.Equal(background, form.AppSettings.RayTracingBackColor);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void AStereoGapThatIsNoWholeNumberIsRefusedBeforeRendering()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out var folder);
            try
            {
                var background = form.AppSettings.RayTracingBackColor;
                var width = form.SceneControlExtension.SceneSettings.RayTracingImageWidth;
                form.AppSettings.RayTracingImageFolder = folder + Path.DirectorySeparatorChar;
                form.SceneControlExtension.SceneSettings.MultiSampling = 1;
                Field<TextBoxItem>(form, "textBoxFilename").Text = "stereo";
                Field<TextBoxItem>(form, "textBoxOutputStereoscopicCameraGap").Text = "";
                PelvaTorRun.Pump();

                PelvaTorRun.Call(form, "buttonOutputStereoscopicLR_Click", null, EventArgs.Empty);
                PelvaTorRun.WaitFor(() => false, 1, PelvaTorRun.Pump);
                PelvaTorRun.WaitFor(() => !Field<BackgroundWorker>(form, "backgroundWorkerStereoscopicLR").IsBusy, 120, PelvaTorRun.Pump);

                Assert.Equal(background, form.AppSettings.RayTracingBackColor);
                Assert.Equal(width, form.SceneControlExtension.SceneSettings.RayTracingImageWidth);
                Assert.Equal("Cardboard camera gap is invalid", Field<LabelX>(form, "labelFooterMessage").Text);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void TheFileBenchmarkEndsWhenItsImageIsWritten()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out var folder);
            try
            {
                form.AppSettings.RayTracingImageFolder = folder + Path.DirectorySeparatorChar;
                Field<TextBoxItem>(form, "textBoxFilename").Text = "bench";
                Field<ComboBoxItem>(form, "comboBoxRenderResolution").SelectedIndex = 2;
                form.SceneControlExtension.SceneSettings.MultiSampling = 1;
                PelvaTorRun.Pump();

                PelvaTorRun.Call(form, "buttonRunFileBenchmark_Click", null, EventArgs.Empty);

                Assert.True(PelvaTorRun.WaitFor(() => File.Exists(Path.Combine(folder, "bench.png")) && !form.SceneControlExtension.SceneRenderingIsRunning, 120, PelvaTorRun.Pump), "no image");
                Assert.True(PelvaTorRun.WaitFor(() => !Field<bool>(form, "_benchmarkIsRunning"), 5, PelvaTorRun.Pump), "benchmark still running");
                Assert.False(Field<Timer>(form, "timerBenchmark").Enabled);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void TheViewerRibbonSwitchesViewModesAndListsEachCameraOnce()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            // A viewer project with two cameras, made in the editor.
            var editor = Open(out var folder);
            var project = Path.Combine(folder, "zwei.TRayVX");
            try
            {
                Field<ComboBoxItem>(editor, "comboBoxCameras").SelectedIndex = 0;
                PelvaTorRun.Call(editor, "buttonAddCamera_Click", null, EventArgs.Empty);
                Field<TextBoxItem>(editor, "textBoxCameraPositionX").Text = "500";
                PelvaTorRun.Call(editor, "ChangeCurrentCameraValues", null, new KeyEventArgs(Keys.Enter));
                AnswerFileDialog(project);
                PelvaTorRun.Call(editor, "buttonItemSave_Click", null, EventArgs.Empty);
            }
            finally { editor.Dispose(); }

            var viewer = new global::PelvaTor.PelvaTor(true);
            viewer.Show();
            try
            {
                Click(Field<ButtonItem>(viewer, "buttonViewerViewModeLines"));
                Assert.True(Field<ButtonItem>(viewer, "buttonSetModeWireframe").Checked);
                Click(Field<ButtonItem>(viewer, "buttonViewerViewModeShaded"));
                Assert.True(Field<ButtonItem>(viewer, "buttonItemSetModeShaded").Checked);
                Assert.False(Field<ButtonItem>(viewer, "buttonSetModeWireframe").Checked);
                Click(Field<ButtonItem>(viewer, "buttonViewerViewModeLinesGlassy"));
                Assert.True(Field<ButtonItem>(viewer, "buttonItemSetModeGlassy").Checked);

                // Loaded twice: the camera list holds the project's cameras once.
                for (var i = 0; i < 2; i++)
                {
                    AnswerFileDialog(project);
                    PelvaTorRun.Call(viewer, "buttonItemLoad_Click", null, EventArgs.Empty);
                }
                var cameras = Field<ComboBoxItem>(viewer, "comboBoxViewerCameras");
                Assert.Equal(new[] { "Camera", "2" }, cameras.Items.Cast<object>().Select(c => c.ToString()).ToArray());

                cameras.SelectedIndex = 1;
                PelvaTorRun.Pump();
                var current = (LookAtCamera)viewer.SceneControlExtension.SceneControl.Scene.CurrentCamera;
                Assert.Equal("2", current.Name);
                Assert.Equal(5f, current.Position.X);
            }
            finally { viewer.Dispose(); }
        }

        [Fact]
        public void TheSideViewOfAWallCabinetLooksAtTheMiddleOfItsHeight()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            // The sample cabinet hung on the wall: its parts from 1000 to 1720 mm instead of 0 to 720.
            var form = Open(out _, xml => System.Text.RegularExpressions.Regex.Replace(xml, " z=\"(\\d+)\"",
                m => " z=\"" + (int.Parse(m.Groups[1].Value) + 1000) + "\""));
            try
            {
                var min = form.SceneControlExtension.GetMinimalSceneVertex();
                var max = form.SceneControlExtension.GetMaximalSceneVertex();
                Assert.Equal(10f, min.Z, 3);

                PelvaTorRun.Call(form, "buttonCameraSetSideView_Click", null, EventArgs.Empty);

                var camera = (LookAtCamera)form.SceneControlExtension.SceneControl.Scene.CurrentCamera;
                Assert.Equal((min.Z + max.Z) / 2, camera.Position.Z, 3);
                Assert.Equal(camera.Position.Z, camera.Target.Z, 3);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void ReleasingTheMouseRightAfterPressingItWhileContinuousPathTracingRunsKeepsTheViewer()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var form = Open(out _);
            var scene = form.SceneControlExtension;
            try
            {
                // A right click on the path tracing icon starts continuous path tracing.
                PelvaTorRun.Call(scene, "headerIconPathTracingMode_Click", null, new MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0));
                Assert.True(Field<BackgroundWorker>(scene, "_pathTracingWorker").IsBusy);

                // Pressed and released at once: the cancelled worker has not ended yet.
                PelvaTorRun.Call(scene, "sceneControl_MouseDown", null, new MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0));
                PelvaTorRun.Call(scene, "sceneControl_MouseUp", null, new MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0));

                Assert.True(PelvaTorRun.WaitFor(() => !Field<BackgroundWorker>(scene, "_pathTracingWorker").IsBusy, 60, PelvaTorRun.Pump), "path tracer still running");
                Assert.True(form.Visible);
                Assert.Empty(Application.OpenForms.OfType<Forms.SendCrashReport>());
            }
            finally
            {
                scene.StopRaytracing();
                foreach (var report in Application.OpenForms.OfType<Forms.SendCrashReport>().ToList())
                    report.Dispose();
                form.Dispose();
            }
        }
    }
}
