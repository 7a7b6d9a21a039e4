using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using CoreExtension.CoreExtension;
using CoreExtension.LightingExtension;
using CoreExtension.PrimitivesExtension;
using DevComponents.DotNetBar;
using SharpGL.SceneGraph.Cameras;
using Xunit;

namespace PelvaTor.Tests
{
    /// <summary>
    /// The jobs behind PelvaTor's ribbon, run through their handlers on a window opened in
    /// observer mode on the sample export.
    /// </summary>
    [Collection("PelvaTor")]
    public class RibbonJobTests
    {
        private static void WithScene(Action<global::PelvaTor.PelvaTor, string> job)
        {
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            var form = PelvaTorRun.OpenObserver(Path.Combine(folder, "OGL.xml"));
            try { job(form, folder); }
            finally { form.Dispose(); }
        }

        private static T Field<T>(object form, string name) => PelvaTorRun.Get<T>(form, name);

        private static PolygonContainer Part(global::PelvaTor.PelvaTor form, string name) =>
            form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>().Single(c => c.Name == name);

        [Fact]
        public void ViewModeButtonsSwitchTheModeAndOnlyOneStaysChecked()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                PelvaTorRun.Call(form, "buttonSetModeWireframe_Click", null, EventArgs.Empty);
                Assert.True(Field<ButtonItem>(form, "buttonSetModeWireframe").Checked);

                PelvaTorRun.Call(form, "buttonItemSetModeShaded_Click", null, EventArgs.Empty);
                Assert.True(Field<ButtonItem>(form, "buttonItemSetModeShaded").Checked);
                Assert.False(Field<ButtonItem>(form, "buttonSetModeWireframe").Checked);
            });
        }

        [Fact]
        public void TheVisibilitySwitchHidesOnlyTheChosenElement()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                Field<ComboBoxItem>(form, "comboBoxSceneElements").SelectedItem = "Boden3";
                PelvaTorRun.Pump();
                Field<SwitchButtonItem>(form, "switchButtonSceneElementVisibility").Value = false;
                PelvaTorRun.Pump();

                Assert.False(Part(form, "Boden3").IsEnabled);
                Assert.True(Part(form, "Deckel4").IsEnabled);
            });
        }

        [Fact]
        public void AddCameraCopiesTheChosenCameraIntoTheCameraList()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                var before = form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<LookAtCamera>().ToList();
                var cameras = Field<ComboBoxItem>(form, "comboBoxCameras");
                cameras.SelectedIndex = 0;
                var itemsBefore = cameras.Items.Count;

                PelvaTorRun.Call(form, "buttonAddCamera_Click", null, EventArgs.Empty);

                var after = form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<LookAtCamera>().ToList();
                Assert.Equal(before.Count + 1, after.Count);
                var added = after.Except(before).Single();
                Assert.Equal((before.Count + 1).ToString(), added.Name);
                Assert.Equal(before[0].Position.X, added.Position.X);
                Assert.Equal(itemsBefore + 1, cameras.Items.Count);
            });
        }

        [Fact]
        public void ACameraPositionTypedInMillimetresMovesTheCamera()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                Field<TextBoxItem>(form, "textBoxCameraPositionX").Text = "1500";
                Field<TextBoxItem>(form, "textBoxCameraTargetZ").Text = "900";
                PelvaTorRun.Call(form, "ChangeCurrentCameraValues", null, new KeyEventArgs(Keys.Enter));

                // One scene unit is 100 mm.
                var camera = (LookAtCamera)form.SceneControlExtension.SceneControl.Scene.CurrentCamera;
                Assert.Equal(15f, camera.Position.X);
                Assert.Equal(9f, camera.Target.Z);
            });
        }

        [Fact]
        public void AClickOnTheCameraModesBarBesideItsButtonsLeavesTheCameraWhereItIs()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                var camera = (LookAtCamera)form.SceneControlExtension.SceneControl.Scene.CurrentCamera;
                var position = camera.Position;

                var bar = Field<RibbonBar>(form, "ribbonBarCameraModes");
                typeof(Control).GetMethod("OnClick", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(bar, new object[] { EventArgs.Empty });

                Assert.Equal(position.X, camera.Position.X);
                Assert.Equal(position.Y, camera.Position.Y);
                Assert.Equal(position.Z, camera.Position.Z);
            });
        }

        [Fact]
        public void TheLightSwitchTurnsTheChosenLightOff()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                var lights = Field<ComboBoxItem>(form, "comboBoxLights");
                Assert.True(lights.Items.Count >= 2);
                lights.SelectedIndex = 1;
                PelvaTorRun.Pump();
                var chosen = Field<LightExtension>(form, "_currentSelectedLight");
                Assert.NotNull(chosen);

                Field<SwitchButtonItem>(form, "switchButtonLightEnabled").Value = false;
                PelvaTorRun.Pump();

                Assert.False(chosen.IsEnabled);
            });
        }

        [Fact]
        public void RayTraceToFileWritesTheImageIntoTheOutputFolder()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                form.AppSettings.RayTracingImageFolder = folder + Path.DirectorySeparatorChar;
                Field<TextBoxItem>(form, "textBoxFilename").Text = "shot";
                form.SceneControlExtension.SceneSettings.RayTracingImageWidth = 80;
                form.SceneControlExtension.SceneSettings.RayTracingImageHeight = 60;

                PelvaTorRun.Call(form, "buttonRaytraceToFile_Click", null, EventArgs.Empty);

                var image = Path.Combine(folder, "shot.png");
                Assert.True(PelvaTorRun.WaitFor(() => File.Exists(image) && !form.SceneControlExtension.SceneRenderingIsRunning, 120, PelvaTorRun.Pump), "no image");
                using (var bmp = new System.Drawing.Bitmap(image))
                    Assert.True(bmp.Width > 0 && bmp.Height > 0);
            });
        }

        [Fact]
        public void AStereoRenderCombinesBothEyesIntoOneAnaglyph()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                form.AppSettings.RayTracingImageFolder = folder + Path.DirectorySeparatorChar;
                Field<TextBoxItem>(form, "textBoxFilename").Text = "stereo";

                PelvaTorRun.Call(form, "buttonOutputStereoscopicLR_Click", null, EventArgs.Empty);

                var combined = Path.Combine(folder, "stereo_Stereo3D." + form.AppSettings.RayTracingImageFormat);
                Assert.True(PelvaTorRun.WaitFor(() => File.Exists(combined) && !Field<bool>(form, "_combiningLeftAndRightImages"), 180, PelvaTorRun.Pump), "no anaglyph");
            });
        }

        [Fact]
        public void ATextureGroupMadeInItsFormIsTakenIntoTheViewer()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                PelvaTorRun.Call(form, "buttonItemNewTextureGroup_Click", null, EventArgs.Empty);
                var groupForm = Application.OpenForms.OfType<Forms.CreateTextureGroupForm>().Single();

                Field<TextBox>(groupForm, "textBoxNewGroupName").Text = "Korpus";
                PelvaTorRun.Call(groupForm, "buttonAddNewGroup_Click", null, EventArgs.Empty);
                var list = Field<ListBox>(groupForm, "listBoxSceneElements");
                list.SelectedItems.Add("Seite links1");
                list.SelectedItems.Add("Seite rechts2");
                PelvaTorRun.Call(groupForm, "buttonAddToGroup_Click", null, EventArgs.Empty);
                groupForm.Close();
                PelvaTorRun.Pump();

                Assert.Equal(new[] { "Seite links1", "Seite rechts2" }, form.TextureGroups["Korpus"].Select(c => c.Name).OrderBy(n => n).ToArray());
                Assert.Equal("Korpus", Field<ComboBoxItem>(form, "comboBoxItemTextureGroups").SelectedItem.ToString());
            });
        }

        [Fact]
        public void TextureOffsetAndScaleTypedInTheRibbonMoveTheChosenPartsTexture()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                Field<ComboBoxItem>(form, "comboBoxSceneElements").SelectedItem = "Deckel4";
                PelvaTorRun.Pump();
                Field<TextBoxItem>(form, "textBoxTextureScaleU").Text = "2";
                Field<TextBoxItem>(form, "textBoxTextureOffsetX").Text = "0.5";
                PelvaTorRun.Pump();

                var top = Part(form, "Deckel4").Polygons.Last().MaterialExt.LinearTransformation;
                Assert.Equal(0.5f, top.TranslateX);
                Assert.Equal(2f, top.ScaleX);
                // Other parts keep their mapping.
                Assert.Equal(0f, Part(form, "Boden3").Polygons.Last().MaterialExt.LinearTransformation.TranslateX);
            });
        }

        [Fact]
        public void MovingTheAccuracySliderRemovesTheTextureBackgroundOfTheChosenPart()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                Field<ComboBoxItem>(form, "comboBoxSceneElements").SelectedItem = "Deckel4";
                PelvaTorRun.Pump();
                Field<SliderItem>(form, "sliderItemTextureBackgroundRemoveAccuracy").Value = 30;
                PelvaTorRun.Pump();

                Assert.All(Part(form, "Deckel4").Polygons, p =>
                {
                    Assert.True(p.MaterialExt.HasVaryingAlphaChannelValues);
                    Assert.Equal(30, p.MaterialExt.TransparentBackgroundRemovalValueRange);
                });
                Assert.False(Part(form, "Boden3").Polygons.Last().MaterialExt.HasVaryingAlphaChannelValues);
                Assert.False(Field<SliderItem>(form, "sliderTextureAlpha").Enabled);
            });
        }

        [Fact]
        public void CardboardOutputPutsBothFisheyeViewsSideBySide()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                form.AppSettings.RayTracingImageFolder = folder + Path.DirectorySeparatorChar;
                Field<TextBoxItem>(form, "textBoxFilename").Text = "vr";
                Field<CheckBoxItem>(form, "checkBoxActiveCardboard").Checked = true;
                // The lowest render size (index 1) keeps the run short.
                Field<ComboBoxItem>(form, "comboBoxRenderResolution").SelectedIndex = 1;
                PelvaTorRun.Pump();

                PelvaTorRun.Call(form, "buttonOutputCardboard_Click", null, EventArgs.Empty);

                var merged = Path.Combine(folder, "vr." + form.AppSettings.RayTracingImageFormat);
                var left = Path.Combine(folder, "vr_L_Fisheye." + form.AppSettings.RayTracingImageFormat);
                Assert.True(PelvaTorRun.WaitFor(() => File.Exists(merged) && !Field<bool>(form, "_combiningLeftAndRightImages"), 240, PelvaTorRun.Pump), "no cardboard image");
                using (var one = new System.Drawing.Bitmap(left))
                using (var both = new System.Drawing.Bitmap(merged))
                    Assert.Equal(2 * one.Width, both.Width);
            });
        }

        [Fact]
        public void AGalleryTextureClickedGoesOntoTheChosenPart()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            // The texture folder holds one category folder with one image.
            var folder = PelvaTorRun.NewSceneFolder();
            Directory.CreateDirectory(Path.Combine(folder, "Holz"));
            File.Copy(Path.Combine(folder, "holz.png"), Path.Combine(folder, "Holz", "buche.png"));
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            var form = PelvaTorRun.OpenObserver(Path.Combine(folder, "OGL.xml"));
            try
            {
                var categories = Field<ComboBoxItem>(form, "comboBoxTextureCategories");
                Assert.Equal(new[] { "Holz" }, categories.Items.Cast<object>().Select(i => i.ToString()).ToArray());
                var gallery = Field<GalleryContainer>(form, "galleryContainerTextures");
                var picture = gallery.SubItems.OfType<LabelItemExtension>().Single();
                Assert.EndsWith("buche.png", picture.FullImageName);

                Field<ComboBoxItem>(form, "comboBoxSceneElements").SelectedItem = "Deckel4";
                PelvaTorRun.Pump();
                PelvaTorRun.Call(form, "GalleryLabelClick", picture, EventArgs.Empty);
                Assert.All(Part(form, "Deckel4").Polygons, p => Assert.Equal(picture.FullImageName, p.MaterialExt.TexturePath));
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void TheTransparencySliderChangesTheChosenPartsTransparency()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                Field<ComboBoxItem>(form, "comboBoxSceneElements").SelectedItem = "Deckel4";
                PelvaTorRun.Pump();
                var slider = Field<SliderItem>(form, "sliderTextureAlpha");

                // The mouse is over the slider while its value moves to 40 (% visible).
                PelvaTorRun.Call(form, "sliderTextureAlpha_MouseEnter", slider, EventArgs.Empty);
                slider.Value = 40;
                PelvaTorRun.Pump();

                // 40 % visible: alpha 255 - round(255 * 0.4) = 153.
                Assert.All(Part(form, "Deckel4").Polygons, p => Assert.Equal(153, p.MaterialExt.AlphaChannelValue));
            });
        }

        [Fact]
        public void ATransparencyForTheWholeSceneReachesEveryPart()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                // The slider stands at 40 (% visible); the update for every element takes it.
                Field<SliderItem>(form, "sliderTextureAlpha").Value = 40;
                PelvaTorRun.Pump();
                form.GetType().GetMethod("UpdateTexture", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic, null,
                    new[] { typeof(bool), typeof(bool), typeof(int) }, null).Invoke(form, new object[] { true, true, 100 });

                foreach (var name in new[] { "Seite links1", "Seite rechts2", "Boden3", "Deckel4" })
                    Assert.All(Part(form, name).Polygons, p => Assert.Equal(153, p.MaterialExt.AlphaChannelValue));
            });
        }

        [Fact]
        public void AnExportGivenByFileNameAloneIsReloadedWhenItChanges()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            // Started in the export's folder with "-o OGL.xml".
            Directory.SetCurrentDirectory(folder);
            var form = PelvaTorRun.OpenObserver("OGL.xml");
            try
            {
                var file = Path.Combine(folder, "OGL.xml");
                var xml = File.ReadAllText(file);
                var shelf = xml.Substring(xml.IndexOf("<Element Name=\"Boden3\""));
                shelf = shelf.Substring(0, shelf.IndexOf("</Element>") + "</Element>".Length).Replace("Boden3", "Fachboden5");
                File.WriteAllText(file, xml.Replace("</Session>", shelf + "\n</Session>"));

                Assert.True(PelvaTorRun.WaitFor(() => form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>().Any(c => c.Name == "Fachboden5"), 30, PelvaTorRun.Pump), "no reload");
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void ASilentRenderFindsTheTextureOfAGlassPart()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            var file = Path.Combine(folder, "OGL.xml");
            // 3DGENERATOR names a glass shelf with "_Glasboden_"; its texture path is relative, as every other.
            File.WriteAllText(file, File.ReadAllText(file).Replace("\"Boden3\"", "\"Boden_Glasboden_3\""));
            var settings = new global::SceneControlExtension.SceneSettings
            {
                RayTracingImage = Path.Combine(folder, "render.Bmp"),
                RayTracingImageFormat = System.Drawing.Imaging.ImageFormat.Bmp,
                RayTracingImageWidth = 32,
                RayTracingImageHeight = 24,
                MultiSampling = 1,
                TextOnImage = ""
            };
            var form = new global::PelvaTor.PelvaTor(file, settings, false);
            try
            {
                // Past the texture paths: the ray tracing has started.
                Assert.True(PelvaTorRun.WaitFor(() => Field<int>(form, "_progressWindowProgress") >= 10, 60), "the scene was not prepared");
                var glass = form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>().Single(c => c.Name == "Boden_Glasboden_3");
                Assert.All(glass.Polygons, p => Assert.Equal(folder + "\\holz.png", p.MaterialExt.TexturePath));
                Assert.All(glass.Polygons, p => Assert.Equal(76, p.MaterialExt.AlphaChannelValue));
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void RemovingTheLastOfTwoInteriorsKeepsTheOtherSelected()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                var table = Path.Combine(folder, "tisch.obj");
                File.WriteAllText(table, File.ReadAllText(Path.Combine(folder, "hocker.obj")).Replace("o Hocker", "o Tisch").Replace("g Sitz", "g Platte"));
                var list = Field<ComboBoxItem>(form, "comboBoxSelectInterior");
                Func<string[]> names = () => list.Items.Cast<object>().Select(i => i.ToString()).ToArray();
                PelvaTorRun.AnswerFileDialogs(Path.Combine(folder, "hocker.obj"));
                PelvaTorRun.Call(form, "buttonAddInterior_Click", null, EventArgs.Empty);
                var stool = names();
                PelvaTorRun.AnswerFileDialogs(table);
                PelvaTorRun.Call(form, "buttonAddInterior_Click", null, EventArgs.Empty);
                Assert.Equal("Platte", names().Last());

                // The last one in the list is chosen and removed.
                list.SelectedIndex = list.Items.Count - 1;
                PelvaTorRun.Call(form, "buttonRemoveInterior_Click", null, EventArgs.Empty);

                Assert.Equal(stool, names());
                Assert.Equal(stool.Length - 1, list.SelectedIndex);
            });
        }

        [Fact]
        public void MovingAnInteriorRecomputesTheSceneBounds()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                PelvaTorRun.AnswerFileDialogs(Path.Combine(folder, "hocker.obj"));
                PelvaTorRun.Call(form, "buttonAddInterior_Click", null, EventArgs.Empty);
                var portal = form.SceneControlExtension.SceneControl.Scene.SceneContainer.Children.OfType<BoundingContainer>().First();
                var list = Field<ComboBoxItem>(form, "comboBoxSelectInterior");
                list.SelectedIndex = 0;
                PelvaTorRun.Pump();

                // The stool (4 units wide) moves to x = 100 (typed in hundredths).
                Field<TextBoxItem>(form, "textBoxInteriorPositionX").Text = "10000";
                PelvaTorRun.Pump();

                Assert.Equal(104f, portal.MaxVertex.X, 3);
            });
        }

        [Fact]
        public void RenderingAllCamerasCountsTheCameraInTheFooter()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            WithScene((form, folder) =>
            {
                form.AppSettings.RayTracingImageFolder = folder + Path.DirectorySeparatorChar;
                Field<TextBoxItem>(form, "textBoxFilename").Text = "all";
                Field<ComboBoxItem>(form, "comboBoxCameras").SelectedIndex = 0;
                PelvaTorRun.Call(form, "buttonAddCamera_Click", null, EventArgs.Empty);
                Field<SwitchButtonItem>(form, "switchButtonRenderAllCameras").Value = true;
                Field<ComboBoxItem>(form, "comboBoxRenderResolution").SelectedIndex = 1;
                PelvaTorRun.Pump();

                PelvaTorRun.Call(form, "buttonRaytraceToFile_Click", null, EventArgs.Empty);

                // The footer counts the camera being rendered: "1 / 2", then "2 / 2".
                var footer = Field<LabelX>(form, "labelFooterMessage");
                var seen = new System.Collections.Generic.HashSet<string>();
                Assert.True(PelvaTorRun.WaitFor(() => File.Exists(Path.Combine(folder, "all_2.png")) && !form.SceneControlExtension.SceneRenderingIsRunning, 240,
                    () => { PelvaTorRun.Pump(); seen.Add(footer.Text); }), "no second image");
                Assert.Contains(seen, t => t.EndsWith("%)  1 / 2"));
                Assert.Contains(seen, t => t.EndsWith("%)  2 / 2"));
            });
        }
    }
}
