using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using CoreExtension.ImportContainer;
using CoreExtension.PrimitivesExtension;
using DevComponents.DotNetBar;
using Xunit;

namespace PelvaTor.Tests
{
    /// <summary>The jobs that start with a file dialog: save, load (also in viewer mode), interior and texture.</summary>
    [Collection("PelvaTor")]
    public class FileJobTests
    {
        private static T Field<T>(object o, string name) => PelvaTorRun.Get<T>(o, name);

        private static string[] PartNames(global::PelvaTor.PelvaTor form) =>
            form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>().Select(c => c.Name).OrderBy(n => n).ToArray();

        [Fact]
        public void AViewerProjectSavedInTheEditorOpensInViewerMode()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            var project = Path.Combine(folder, "kueche.TRayVX");

            string[] parts;
            var editor = PelvaTorRun.OpenObserver(Path.Combine(folder, "OGL.xml"));
            try
            {
                parts = PartNames(editor);
                PelvaTorRun.AnswerFileDialogs(project);
                PelvaTorRun.Call(editor, "buttonItemSave_Click", null, EventArgs.Empty);
                Assert.True(File.Exists(project));
            }
            finally { editor.Dispose(); }

            var viewer = new global::PelvaTor.PelvaTor(true);
            viewer.Show();
            try
            {
                PelvaTorRun.AnswerFileDialogs(project);
                PelvaTorRun.Call(viewer, "buttonItemLoad_Click", null, EventArgs.Empty);
                Assert.Equal(parts, PartNames(viewer));
                Assert.Equal("PelvaTor - " + project, viewer.Text);
            }
            finally { viewer.Dispose(); }
        }

        [Fact]
        public void AnInteriorObjIsAddedToTheListAndRemovedAgain()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            var form = PelvaTorRun.OpenObserver(Path.Combine(folder, "OGL.xml"));
            try
            {
                Func<ObjContainer[]> interiors = () => form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<ObjContainer>().ToArray();
                PelvaTorRun.AnswerFileDialogs(Path.Combine(folder, "hocker.obj"));
                PelvaTorRun.Call(form, "buttonAddInterior_Click", null, EventArgs.Empty);

                var added = interiors().Single();
                var list = Field<ComboBoxItem>(form, "comboBoxSelectInterior");
                Assert.Equal(new[] { added.Name }, list.Items.Cast<object>().Select(i => i.ToString()).ToArray());

                list.SelectedIndex = 0;
                PelvaTorRun.Call(form, "buttonRemoveInterior_Click", null, EventArgs.Empty);
                Assert.Empty(interiors());
                Assert.Equal(0, list.Items.Count);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void ATextureIsLoadedOnlyFromAnImageFile()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            var form = PelvaTorRun.OpenObserver(Path.Combine(folder, "OGL.xml"));
            try
            {
                var floor = form.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>().Single(c => c.Name == "Boden3");
                Field<ComboBoxItem>(form, "comboBoxSceneElements").SelectedItem = "Boden3";
                PelvaTorRun.Pump();
                var before = floor.Polygons.Last().MaterialExt.TexturePath;

                // A file that is no image is refused.
                var notes = Path.Combine(folder, "notes.txt");
                File.WriteAllText(notes, "no image");
                PelvaTorRun.AnswerFileDialogs(notes);
                PelvaTorRun.Call(form, "buttonLoadTexture_Click", null, EventArgs.Empty);
                Assert.Equal(before, floor.Polygons.Last().MaterialExt.TexturePath);

                var image = Path.Combine(folder, "eiche.png");
                File.Copy(Path.Combine(folder, "holz.png"), image);
                PelvaTorRun.AnswerFileDialogs(image);
                PelvaTorRun.Call(form, "buttonLoadTexture_Click", null, EventArgs.Empty);
                Assert.All(floor.Polygons, p => Assert.Equal(image, p.MaterialExt.TexturePath));
                Assert.True(Field<SliderItem>(form, "sliderTextureAlpha").Enabled);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void ATextureLoadedOnASinglePolygonEverywhereReachesThePartsThatSharedItsTexture()
        {
            if (PelvaTorRun.RunInOwnProcess(this)) return;
            var folder = PelvaTorRun.NewSceneFolder();
            PelvaTorRun.SetRegistry("TexturPfad", folder);
            var form = PelvaTorRun.OpenObserver(Path.Combine(folder, "OGL.xml"));
            try
            {
                var scene = form.SceneControlExtension.SceneControl.Scene.SceneContainer;
                var shared = scene.Traverse<PolygonContainer>().First().Polygons.Last().MaterialExt.TexturePath;
                var parts = scene.Traverse<PolygonContainer>().Where(c => c.Polygons.Last().MaterialExt.TexturePath == shared).ToArray();
                Assert.True(parts.Length > 1);

                // A single polygon (as a scene file holds one) with the parts' texture.
                var panel = new PolygonExtension(parts[0].Polygons.Last().OutlineVertices()) { Name = "Blende" };
                panel.MaterialExt.TexturePath = shared;
                scene.AddChild(panel);
                PelvaTorRun.Call(form, "AddComboboxValues");
                Field<ComboBoxItem>(form, "comboBoxSceneElements").SelectedItem = "Blende";
                PelvaTorRun.Pump();
                Field<CheckBoxItem>(form, "checkBoxChangeEverywhere").Checked = true;

                var image = Path.Combine(folder, "eiche.png");
                File.Copy(Path.Combine(folder, "holz.png"), image);
                PelvaTorRun.AnswerFileDialogs(image);
                PelvaTorRun.Call(form, "buttonLoadTexture_Click", null, EventArgs.Empty);

                Assert.Equal(image, panel.MaterialExt.TexturePath);
                Assert.All(parts.SelectMany(c => c.Polygons), p => Assert.Equal(image, p.MaterialExt.TexturePath));
            }
            finally { form.Dispose(); }
        }
    }
}
