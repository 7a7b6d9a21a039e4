using System;
using System.IO;
using SharpGL;
using PelvaTor.Properties;
using SharpGL.SceneGraph.Cameras;
using System.Linq;
using Rectangle = System.Drawing.Rectangle;
using System.Drawing.Imaging;
using SharpGL.Enumerations;
using Point = System.Drawing.Point;
using Level = NLog.LogLevel;
using DevComponents.DotNetBar;
using DevComponents.Editors;

using SharpGL.SceneGraph;
using CoreExtension.CoreExtension;
using SharpGL.Serialization;
using SceneControlExtension;
using CoreExtension.PrimitivesExtension;
using SharpGL.SceneGraph.Core;
using CoreExtension.LightingExtension;
using DevComponents.DotNetBar.Controls;
using SharpGL.SceneGraph.Lighting;
using SharpGL.SceneGraph.Assets;
using System.Windows.Forms;
using System.Drawing;
using CoreExtension.ImportContainer;
using Vertex = SharpGL.SceneGraph.Vertex;
using NLog;
using DevComponents.DotNetBar.Metro;

namespace PelvaTor
{
    public partial class PelvaTor : Form
    {
        // copy company logo image onto rendered image
        private static void AddCompanyLogo(string imagePath, string logoPath)
        {
            // The source image is read through a stream that is closed before the PNG is written
            // back to the same path; opening it with Image.FromFile would hold a lock on the file
            // and make the later Save fail. Any exception (missing file, unreadable image, save
            // failure) is only written to the console, so the image is left unchanged and the
            // caller never learns of it.
            try
            {
                // load source emage from path
                using (var fs = new FileStream(imagePath, FileMode.Open, FileAccess.Read))
                {
                    // Image.FromStream expects its stream to stay open for the image's lifetime,
                    // so the image is copied into a bitmap of its own before the stream is closed;
                    // the copy is drawn on and saved.
                    var source = System.Drawing.Image.FromStream(fs);
                    var original = new Bitmap(source);
                    source.Dispose();
                    fs.Close();

                    // load company logo
                    var companyLogo = System.Drawing.Image.FromFile(logoPath);

                    // Set position of logo on rendered image - use 20px offset from right border of source rendering
                    var left = original.Width - 20 - companyLogo.Width;

                    // sanitary query, if rendered source image is smaller than logo
                    if (left < 0)
                    {
                        // If the image is narrower than logo width plus 20 px, the method returns
                        // without stamping or saving the image. Example: a 100 px image and a 90
                        // px logo give left = 100 - 20 - 90 = -10. On this path the image, the
                        // logo and its file handle are not disposed here.
                        return;
                    }

                    // load graphics properties of source image
                    var graphic = Graphics.FromImage(original);

                    // supplement rendered image with company logo image
                    graphic.DrawImage(companyLogo, new Rectangle(left, 20,
                        companyLogo.Width, companyLogo.Height), 0, 0,
                        companyLogo.Width, companyLogo.Height, GraphicsUnit.Pixel);
                    // The Graphics object must be disposed before Save so that the drawing is
                    // complete when the bitmap is written out.
                    graphic.Dispose();

                    // overwrite original rendered image with new result image
                    original.Save(imagePath, ImageFormat.Png);

                    // dispose memory
                    companyLogo.Dispose();
                    // The logo was loaded with Image.FromFile, so its file stays locked until this
                    // Dispose.
                    original.Dispose();
                }
            }
            catch (Exception e)
            {
                // show exception on console
                Console.WriteLine(e.Message);
            }
        }
        
        // uncheck mode buttons in head button panel
        private void UncheckModeButtons()
        {
            // uncheck all mode buttons in buttons panel
            buttonSetModeWireframe.Checked = false;
            // Exactly one mode button should be checked at a time; each mode handler clears all
            // four here before it checks its own button.
            buttonSetModeFlatShading.Checked = false;
            buttonItemSetModeShaded.Checked = false;
            buttonItemSetModeGlassy.Checked = false;
        }

        /// <summary>
        /// Wireframe works as a toggle: a second click on the checked button falls back to shaded
        /// mode rather than staying in wireframe.
        /// </summary>
        private void buttonSetModeWireframe_Click(object sender, EventArgs e)
        {
            // return if stop preview rendering is canceled
            if (!StopPreviewRendering()) return;

            // if button is already checked, switch visualization mode to default shaded mode
            if (buttonSetModeWireframe.Checked)
            {
                // This delegates to the shaded handler, which stops preview rendering again,
                // switches the buttons and restores opaque textures if glassy mode was on.
                buttonItemSetModeShaded_Click(sender, e);
                return;
            }

            // uncheck all mode buttons in buttons panel
            UncheckModeButtons();

            // now check current button (to show the user currently opened mode)
            buttonSetModeWireframe.Checked = true;

            // switch visualization mode to wireframe with call of the method in the scene control extension
            SceneControlExtension.SetModeWireframe();
        }

        /// <summary>
        /// Unlike wireframe and glassy, clicking flat shading again when it is already checked
        /// re-applies the mode instead of toggling back to shaded.
        /// </summary>
        private void buttonSetModeFlatShading_Click(object sender, EventArgs e)
        {
            // return if stop preview rendering is canceled
            if (!StopPreviewRendering()) return;

            // uncheck all mode buttons in buttons panel
            UncheckModeButtons();

            // show loading info message on footer panel
            ProcessMessageOnFooterPanel(MultiLang.ml.ml_string(171, "Switching to Flat Shading Mode"));

            // switch visualization mode to flatshaded with call of the method in the scene control extension
            SceneControlExtension.SetModeFlatShading();

            // if mode is deactivate glassy mode before shaded mode, download textures with maximum alpha again and overwrite glassy textures
            if (AppSettings.TexturesShowGlassy)
            {
                // Leaving glassy mode reloads all textures with alpha 0. The flag is cleared only
                // after the reload, so that UpdateTexture still runs while glassy mode is recorded
                // as active.
                UpdateTexture(true, true, 0);
                // disable glassy mode in app settings
                AppSettings.TexturesShowGlassy = false;
            }

            // now check current button (to show the user currently opened mode)
            buttonSetModeFlatShading.Checked = true;

            // hide info message panel on footer panel
            InvisibleFooterPanel();
        }

        /// <summary>
        /// Shaded is the fallback mode for the wireframe and glassy toggles, so it must never
        /// redirect back to those handlers.
        /// </summary>
        private void buttonItemSetModeShaded_Click(object sender, EventArgs e)
        {
            // return if stop preview rendering is canceled
            if (!StopPreviewRendering()) return;

            // uncheck all mode buttons in buttons panel
            UncheckModeButtons();

            // show loading info message on footer panel
            ProcessMessageOnFooterPanel(MultiLang.ml.ml_string(172, "Switching to Shaded Mode"));

            // switch visualization mode to shaded with call of the method in the scene control extension
            SceneControlExtension.SetModeGouraudShading();

            // if mode is deactivate glassy mode before shaded mode, download textures with maximum alpha again and overwrite glassy textures
            if (AppSettings.TexturesShowGlassy)
            {
                // This is the same glassy-to-opaque texture reload as in flat shading; keep the
                // two handlers consistent with each other.
                UpdateTexture(true, true, 0);
                // disable glassy mode in app settings
                AppSettings.TexturesShowGlassy = false;
            }

            // now check current button (to show the user currently opened mode)
            buttonItemSetModeShaded.Checked = true;

            // hide info message panel on footer panel
            InvisibleFooterPanel();
        }

        /// <summary>
        /// Glassy mode uses Gouraud shading with textures reloaded at alpha 50. A second click on
        /// the checked button reverts to shaded mode.
        /// </summary>
        private void buttonItemSetModeGlassy_Click(object sender, EventArgs e)
        {
            // return if stop preview rendering is canceled
            if (!StopPreviewRendering()) return;

            // if button is already checked, switch visualization mode to default shaded mode
            if (buttonItemSetModeGlassy.Checked)
            {
                // The shaded handler sees TexturesShowGlassy still true and therefore reloads the
                // opaque textures.
                buttonItemSetModeShaded_Click(sender, e);
                return;
            }

            // uncheck all mode buttons in buttons panel
            UncheckModeButtons();

            // show loading info message on footer panel
            ProcessMessageOnFooterPanel(MultiLang.ml.ml_string(173, "Switching to Glassy Mode"));

            // switch visualization mode to shaded with call of the method in the scene control extension
            SceneControlExtension.SetModeGouraudShading();

            // if mode is not active yet, download textures with complete new alpha value than before (specified in app settings)
            if (!AppSettings.TexturesShowGlassy)
            {
                // start download process of textures with glassy alpha value
                UpdateTexture(true, true, 50);
                // enable glassy mode in app settings
                AppSettings.TexturesShowGlassy = true;
            }

            // now check current button (to show the user currently opened mode)
            buttonItemSetModeGlassy.Checked = true;

            // hide info message panel on footer panel
            InvisibleFooterPanel();
        }

        /// <summary>
        /// Registry status "3" is written at the start of a load and "2" at the end; both writes
        /// are skipped in viewer mode.
        /// </summary>
        private void buttonItemLoad_Click(object sender, EventArgs e)
        {
            if (!UseViewerMode)
                UpdateAppStatusWindowsRegistry("3");

            // log click event for development issues
            _logger.Info(MultiLang.ml.ml_string(330, "Button 'item load' event recognized"));

            // return action, if stop preview rendering is not possible
            if (!StopPreviewRendering()) return;

            // if file log exists, overwrite current file log content for each importing process
            if (File.Exists("file.log"))
                File.WriteAllText("file.log", string.Empty);

            // set boolean that scene is loading to prevend updating process
            _sceneIsLoading = true;
            // Resetting the observer flag makes AddComboboxValues rebuild the camera lists for the
            // new scene.
            _observerInitialized = false;

            // create open file dialog for importing 3DGENERATOR export XML-file
            _logger.Info(MultiLang.ml.ml_string(331, "Create open file dialog"));

            // overwrite ofd filter with viewer specification if viewer mode is enabled
            var ofd = new OpenFileDialog
            {
                Filter = AppSettings.ViewerMode ? 
                    MultiLang.ml.ml_string(540,"PelvaTor Viewer Project File|*.TRayVX")
                    : MultiLang.ml.ml_string(541, "3DGENERATOR V11 Scene File|*.xml|PelvaTor Scene File|*.TRayX|PelvaTor Viewer Project File|*.TRayVX|BrararioAPP Project File|*.json")
            };

            // process file opening after click on okay button
            if (ofd.ShowDialog() == DialogResult.OK)
            {
                // log process of loading scene
                try
                {
                    // Any exception from here to the end of the try block is logged and opens a
                    // crash report window. The steps after the try, such as SetCameraLight, the
                    // aspect ratio, and the status reset, still run afterwards.
                    _logger.Info(MultiLang.ml.ml_string(332,"Load scene from file: ") + ofd.FileName);
                    // The footer message stays visible until InvisibleFooterPanel is called after
                    // the try/catch.
                    ProcessMessageOnFooterPanel(MultiLang.ml.ml_string(174, "Scene is loading from file"));
                    // load serialized scene
                    var scene = SerializationEngine.Instance.LoadScene(ofd.FileName);

                    // LoadScene gives null for a file it cannot read (file.log tells why); the shown scene then stays
                    if (scene != null)
                    {
                    // disable rendering of bounding volumes until mouse is hover or click event occurs
                    SceneControlExtension.SceneControl.Scene.RenderBoundingVolumes = false;

                    // get parent scene container from object before incorporating
                    scene.SceneContainer.ParentScene = SceneControlExtension.SceneControl.Scene;

                    // clear scene content
                    SceneControlExtension.SceneControl.Scene.SceneContainer.Children.Clear();

                    // get openGL content for all content
                    scene.OpenGL = SceneControlExtension.SceneControl.Scene.OpenGL;

                    // after container initialising, copy loaded object into scene container
                    SceneControlExtension.SceneControl.Scene.SceneContainer = scene.SceneContainer;

                    // at least get default camera from loaded file
                    SceneControlExtension.SceneControl.Scene.CurrentCamera = scene.CurrentCamera;

                    // clear the current scene asset collection
                    SceneControlExtension.SceneControl.Scene.Assets.Clear();

                    // Assets are cleared and then refilled from the loaded scene only, so textures
                    // from the previous scene do not remain in the collection.
                    _logger.Info(MultiLang.ml.ml_string(340, "Clear scene assets and add new assets from loaded scene"));

                    // loop through all assets of loaded scene
                    foreach (var i2 in scene.Assets)
                    {
                        // asset already contained from scene extension constructor - add with override
                        SceneControlExtension.SceneControl.Scene.Assets.Add(i2);
                    }

                    // initialize scene element - only necessary for scene elements extension
                    InitSceneElement();

                    // get texture folder from Windows Registry
                    _logger.Info(MultiLang.ml.ml_string(333, "Get default texture path from windows registry"));

                    // Relative texture paths are resolved only outside viewer mode. Viewer files
                    // keep their paths exactly as they were stored.
                    if (!UseViewerMode)
                    {
                        // CreateSubKey opens the key, or creates it when it is missing. Without a
                        // "TexturPfad" value (a key just created, e.g. by PelvaTor's own start) the
                        // folder is ".", so relative texture paths stay as the file wrote them.
                        var key = Microsoft.Win32.Registry.CurrentUser
                        .CreateSubKey("Software\\3DGENERATOR");

                        if (key != null)
                        {
                            // A texture path that starts with "." has that dot replaced by this
                            // folder. Example: the registry value "C:\Tex" and the path
                            // ".\wood.bmp" give "C:\Tex\wood.bmp". The path ".bmp" on its own is
                            // always excluded from this replacement. An empty texture path would
                            // make First() throw.
                            var textureFolder = key.GetValue("TexturPfad", ".");
                            key.Close();
                            var valueTexturePath = textureFolder.ToString();

                            // traverse through all nodes of scene contrainer for element specific comparing
                            _logger.Info(MultiLang.ml.ml_string(334, "Traverse all scene elements from scene graph"));
                            // The three branches below apply the same rewrite. Each texture path
                            // is changed in place on the loaded scene's material objects.
                            foreach (var sceneElement in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<SceneElement>())
                            {

                                // test if scene contains a polygon container with polygon children
                                if (sceneElement is PolygonContainer)
                                {
                                    // get polygon from polygon container                                 
                                    foreach (var polygon in (sceneElement as PolygonContainer).Polygons)
                                        // expect sphere from comparison
                                        if (polygon.MaterialExt.TexturePath != ".bmp")
                                        {
                                            // compare texture path from settings with current texture path on weak points except sphere texture
                                            if (polygon.MaterialExt.TexturePath.First().ToString() == ".")
                                            {
                                                // log that path will be replaced with windows registry entry
                                                _logger.Info(MultiLang.ml.ml_string(336, "Replace incomplete '.' texture path with default texture path from windows registry"));

                                                // concat registry path with current texture path
                                                var newTexturePath = valueTexturePath + polygon.MaterialExt.TexturePath.Substring(1, polygon.MaterialExt.TexturePath.Length - 1);

                                                // save new texture path
                                                polygon.MaterialExt.TexturePath = newTexturePath;

                                                // log new texture path aftter correction
                                                _logger.Info(MultiLang.ml.ml_string(337, "New texture path after correction: ") + newTexturePath);
                                            }
                                        }
                                }

                                // test if scene contains a sphere container
                                else if (sceneElement is SphereExtension)
                                {
                                    // get sphere extension from sphere container    
                                    var sphere = (sceneElement as SphereExtension);

                                    // expect sphere from comparison
                                    if (sphere.MaterialExt.TexturePath != ".bmp")
                                    {
                                        // compare texture path from settings with current texture path on weak points except sphere texture
                                        if (sphere.MaterialExt.TexturePath.First().ToString() == ".")
                                        {
                                            // log that path will be replaced with windows registry entry
                                            _logger.Info(MultiLang.ml.ml_string(336, "Replace incomplete '.' texture path with default texture path from windows registry"));

                                            // concat registry path with current texture path
                                            var newTexturePath = valueTexturePath + sphere.MaterialExt.TexturePath.Substring(1, sphere.MaterialExt.TexturePath.Length - 1);

                                            // save new texture path
                                            sphere.MaterialExt.TexturePath = newTexturePath;

                                            // log new texture path aftter correction
                                            _logger.Info(MultiLang.ml.ml_string(337, "New texture path after correction: ") + newTexturePath);
                                        }
                                    }
                                }

                                // test if scene contains polygons (like boxes, walls, ...)
                                else if (sceneElement is PolygonExtension)
                                {
                                    // get polygon extension from container    
                                    var polygon = (sceneElement as PolygonExtension);

                                    // expect sphere from comparison
                                    if (polygon.MaterialExt.TexturePath != ".bmp")
                                    {
                                        // compare texture path from settings with current texture path on weak points except sphere texture
                                        if (polygon.MaterialExt.TexturePath.First().ToString() == ".")
                                        {
                                            // log that path will be replaced with windows registry entry
                                            _logger.Info(MultiLang.ml.ml_string(336, "Replace incomplete '.' texture path with default texture path from windows registry"));

                                            // concat registry path with current texture path
                                            var newTexturePath = valueTexturePath + polygon.MaterialExt.TexturePath.Substring(1, polygon.MaterialExt.TexturePath.Length - 1);

                                            // save new texture path
                                            polygon.MaterialExt.TexturePath = newTexturePath;

                                            // log new texture path aftter correction
                                            _logger.Info(MultiLang.ml.ml_string(337, "New texture path after correction: ") + newTexturePath);
                                        }
                                    }
                                }
                            }
                        }
                    }

                    // test if current camera supports look at transformation
                    if (scene.CurrentCamera is LookAtCamera)
                    {
                        // These defaults are what a camera reset restores. Cameras that are not
                        // LookAtCamera leave the previous defaults in place.
                        _logger.Info(MultiLang.ml.ml_string(339, "Set default camera position and target"));
                        // cast generic camera object to look at camera object and save to current perspective camera object
                        var camera = scene.CurrentCamera as LookAtCamera;

                        // set default camera position for reset
                        _defaultCameraPosition = camera.Position;

                        // set default camera target for reset
                        _defaultCameraTarget = camera.Target;

                        // set default camera field of view
                        _defaultFieldOfView = camera.FieldOfView;
                    }

                    // update combobox - set to true, if buttons have to be initialized for scene element combobox
                    _logger.Info(MultiLang.ml.ml_string(341, "Update scene elements combobox"));
                    // The combo boxes are filled after the scene container is replaced, so that
                    // they list the new scene's nodes.
                    UpdateComboBoxes(true);

                    // create assets for OpenGL scene
                    if (!AppSettings.TexturesShowGlassy)
                    {
                        _logger.Info(MultiLang.ml.ml_string(342, "Create assets for OpenGL scene with 255f"));
                        // Textures are rebuilt at full alpha (255) unless glassy mode is on, so a
                        // load keeps the current glassy state.
                        SceneControlExtension.CreateTexturesFromAssets(255);
                    }
                    else
                    {
                        _logger.Info(MultiLang.ml.ml_string(343, "Create assets for OpenGL scene with DefaultAlphaVisibilityValue from scene settings"));
                        // In glassy mode textures use the scene's configured alpha and not the
                        // value 50 used by the glassy button, so the two paths can produce
                        // different transparency.
                        SceneControlExtension.CreateTexturesFromAssets(SceneControlExtension.SceneSettings.DefaultAlphaVisibilityValue);
                    }

                    // set title of application
                    _logger.Info(MultiLang.ml.ml_string(344, "Set filename in application titel and close window"));
                    // Only a successful load reaches this line, so the title keeps the old file
                    // name when loading fails.
                    Text = "PelvaTor - " + ofd.FileName;

                    // close and clear file stream and explorer window - return
                    ofd.Dispose();
                    }
                }
                catch (Exception ex)
                {
                    // log error when application can't load xml file
                    _logger.Info(MultiLang.ml.ml_string(345,"Scene could not be loaded"));
                    // The full exception is kept only at Debug level; the Info entry carries just
                    // the message.
                    _logger.Debug(ex, MultiLang.ml.ml_string(345, "Scene could not be loaded"));
                    // The crash report is shown non-modally, so the load handler continues
                    // immediately without waiting for the user.
                    var sscr = new Forms.SendCrashReport(MultiLang.ml.ml_string(175, "ERROR :: PelvaTor.buttonOpenFile_Click(...) | Scene could not be loaded"), ex.StackTrace, false);
                    sscr.Closed += ReportOnClosed;
                    sscr.Show();

                }

                // This runs for both success and failure, but only when the dialog was confirmed.
                InvisibleFooterPanel();
            }

            // add default camera and light object to scene and treeview nodes and set cam and light options
            SetCameraLight();
            // This also runs when the dialog was cancelled. A zero control height gives an
            // infinite or NaN aspect ratio.
            SceneControlExtension.SceneControl.Scene.CurrentCamera.AspectRatio = (float)SceneControlExtension.Width / (float)SceneControlExtension.Height;

            // set boolean that scene is loading to permit updating process
            _sceneIsLoading = false;

            if (!UseViewerMode)
                UpdateAppStatusWindowsRegistry("2");
            // file.log was emptied at the start, so any content now comes from this import alone.
            _logger.Info(MultiLang.ml.ml_string(346, "Scene loading process FINISHED"));
            // check if error message log file exists to show message box
            if (File.Exists("file.log") && File.ReadAllText("file.log").Length > 0)
            {

                // show message box with information about stacked elements
                if (MessageBox.Show(MultiLang.ml.ml_string(238, "An error occured while parsing the 3DGENERATOR export file") + Environment.NewLine +
                    MultiLang.ml.ml_string(239, "Show error in log file?"), MultiLang.ml.ml_string(240, "File reading error"), MessageBoxButtons.YesNo) == DialogResult.Yes)
                {
                    // The log window is non-modal and reads file.log itself.
                    _logger.Info(MultiLang.ml.ml_string(347, "Loading errors occured - file.log window is shown"));
                    var savedErrors = new Forms.ShowFileLogForm();
                    savedErrors.Show();
                }
            }
        }

        /// <summary>
        /// Saving does not stop preview rendering, unlike the load and mode handlers.
        /// </summary>
        private void buttonItemSave_Click(object sender, EventArgs e)
        {
            // set message panel setting status
            ProcessMessageOnFooterPanel(MultiLang.ml.ml_string(544,"Saving scene to file"));

            // The filter offers both scene and viewer project extensions; the serializer decides
            // the format from the file name.
            var sfd = new SaveFileDialog()
            {
                Filter = MultiLang.ml.ml_string(542, "PelvaTor Scene File|*.TRayX|PelvaTor Viewer Project File|*.TRayVX"),
                Title = MultiLang.ml.ml_string(543,"Save PelvaTor Scene")
            };
            // The dialog result is ignored. Cancelling leaves FileName empty, and that is the only
            // check that skips saving.
            sfd.ShowDialog();

            // Save the scene to a binary file
            if (sfd.FileName != "")
                if (!SerializationEngine.Instance.SaveScene(SceneControlExtension.SceneControl.Scene, sfd.FileName))
                {
                    // SaveScene reports failure by returning false rather than throwing, so only
                    // that case shows this message.
                    MessageBox.Show(MultiLang.ml.ml_string(546,"An error occurred, while PelvaTor tried to store the current scene to file. If depending textures are opened in another application, please close them first and try again!"), MultiLang.ml.ml_string(547,"Save Error"), MessageBoxButtons.OK);
                }

            InvisibleFooterPanel();
        }

        /// <summary>
        /// Rebuilds all element, cabinet, light and camera lists from the scene graph. Camera lists
        /// are rebuilt only before the observer is initialized or on its first run, so an active
        /// camera selection is kept.
        /// </summary>
        private void AddComboboxValues()
        {
            // backup selected index if necessary
            var tempCurrentIndex = -1;

            // import scene graph nodes with LINQ function to list
            var allNodes = SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse().ToList();

            // Lights are always rebuilt even when cameras are kept.
            comboBoxSceneElements.Items.Clear();
            comboBoxCabinets.Items.Clear();
            comboBoxLights.Items.Clear();

            // comboBoxViewerCameras is cleared together with comboBoxCameras, since camera items
            // are added to both whenever comboBoxCameras is rebuilt.
            if (_observerInitialized == false || _observerFirstRun)
            {
                comboBoxCameras.Items.Clear();
                comboBoxViewerCameras.Items.Clear();
            }

            // traverse every single child from scene and map it into window element
            foreach (var sceneElement in allNodes)
            {
                // Bounding containers only feed the cabinet list; their items are never added to
                // the element list.
                if (sceneElement is BoundingContainer)
                {
                    // Nodes with "Cabinet" in the name are listed, except "Cabinet0". Example:
                    // "Cabinet10" and "Cabinet11" are listed.
                    ComboItem newSceneElement = new ComboItem((sceneElement as BoundingContainer).Name)
                    { Text = (sceneElement as BoundingContainer).Name };

                    if (!(sceneElement as BoundingContainer).IsEnabled)
                        newSceneElement.BackColor = System.Drawing.Color.OrangeRed;

                    // populate cabinet buttons that contain the term "Cabinets"
                    if ((sceneElement as BoundingContainer).Name.Contains("Cabinet") && (sceneElement as BoundingContainer).Name != "Cabinet0")
                        comboBoxCabinets.Items.Add(newSceneElement);
                }

                // This is not an else-if, so a node matching several of these types is handled by
                // every matching branch.
                if (sceneElement is ComplexBoundingContainer)
                {
                    ComboItem newSceneElement = new ComboItem((sceneElement as ComplexBoundingContainer).Name)
                    { Text = (sceneElement as ComplexBoundingContainer).Name };

                    if (!(sceneElement as ComplexBoundingContainer).IsEnabled)
                        newSceneElement.BackColor = System.Drawing.Color.OrangeRed;

                    // populate cabinet buttons that contain the term "Cabinets"
                    if ((sceneElement as ComplexBoundingContainer).Name.Contains("Cabinet") && (sceneElement as ComplexBoundingContainer).Name != "Cabinet0")
                        comboBoxCabinets.Items.Add(newSceneElement);
                }

                // OBJ containers list each polygon group by its group name, and not the container
                // itself.
                if (sceneElement is ObjContainer)
                {
                    // Disabled entries are coloured OrangeRed here, whereas the visibility
                    // refreshes use Tomato with white text.
                    foreach (var objPolygonGroup in (sceneElement as ObjContainer).ObjPolygonGroups)
                    {
                        ComboItem newSceneElement = new ComboItem(objPolygonGroup.ObjGroupName)
                        { Text = objPolygonGroup.ObjGroupName };

                        if (!objPolygonGroup.IsEnabled)
                            newSceneElement.BackColor = System.Drawing.Color.OrangeRed;

                        comboBoxSceneElements.Items.Add(newSceneElement);
                    }
                }

                if (sceneElement is PolygonContainer)
                {
                    ComboItem newSceneElement = new ComboItem((sceneElement as PolygonContainer).Name)
                    { Text = (sceneElement as PolygonContainer).Name };

                    if (!(sceneElement as PolygonContainer).IsEnabled)
                        newSceneElement.BackColor = System.Drawing.Color.OrangeRed;

                    comboBoxSceneElements.Items.Add(newSceneElement);
                }

                if (sceneElement is PolygonExtension)
                {
                    ComboItem newSceneElement = new ComboItem((sceneElement as PolygonExtension).Name)
                    { Text = (sceneElement as PolygonExtension).Name };

                    if (!(sceneElement as PolygonExtension).IsEnabled)
                        newSceneElement.BackColor = System.Drawing.Color.OrangeRed;

                    comboBoxSceneElements.Items.Add(newSceneElement);
                }

                // The node named exactly "Sphere" is excluded from the list.
                if (sceneElement is SphereExtension sphere && !sphere.Name.Equals("Sphere"))
                {
                    var newSceneElement = new ComboItem((sceneElement as SphereExtension).Name)
                    { Text = (sceneElement as SphereExtension).Name };

                    if (!(sceneElement as SphereExtension).IsEnabled)
                        newSceneElement.BackColor = System.Drawing.Color.OrangeRed;

                    comboBoxSceneElements.Items.Add(newSceneElement);
                }

                // The camera condition matches the clear condition above, so cameras are added
                // only when the lists were just cleared.
                if ((sceneElement is Camera && !_observerInitialized) || (_observerFirstRun && sceneElement is Camera))
                {
                    // add default items but not if observer is initialized - in this case keep the current selected camera in pull downs
                    var cam = sceneElement as Camera;
                    // The same ComboItem instance is added to two combo boxes.
                    var newComboBoxItem = new ComboItem()
                    {
                        FontName = "Segoe UI",
                        FontSize = 12,
                        TextAlignment = StringAlignment.Center,
                        TextLineAlignment = StringAlignment.Center,
                        Text = cam.Name
                    };

                    comboBoxCameras.Items.Add(newComboBoxItem);
                    comboBoxViewerCameras.Items.Add(newComboBoxItem);
                }

                // The light named "OpenGL Light0" is excluded from the light list.
                if (sceneElement is LightExtension light && !((sceneElement as LightExtension).Name == "OpenGL Light0"))
                {
                    var newComboBoxItem = new ComboItem()
                    {
                        FontName = "Segoe UI",
                        FontSize = 12,
                        TextAlignment = StringAlignment.Center,
                        TextLineAlignment = StringAlignment.Center,
                        Text = light.Name
                    };

                    comboBoxLights.Items.Add(newComboBoxItem);
                }


            }

            // tempCurrentIndex is always -1, so the element selection is cleared after every
            // rebuild.
            comboBoxSceneElements.SelectedIndex = tempCurrentIndex;
            comboBoxCabinets.SelectedIndex = -1;
            
            if (_observerInitialized == false || _observerFirstRun)
            {
                // select first item in camera and light comboboxes
                try
                {
                    // Setting index 0 on an empty list throws. The catch covers that case, but any
                    // lists still left unset after the failing line stay without a selection.
                    comboBoxCameras.SelectedIndex = 0;
                    comboBoxViewerCameras.SelectedIndex = 0;
                    comboBoxLights.SelectedIndex = 0;
                }
                catch
                {
                    ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(599, "No valid light source or camera available"));
                }
            }

            // increase height of drop down combobox for camera and light
            if (_observerInitialized == false || _observerFirstRun)
                comboBoxCameras.ItemHeight = 38;

            // Camera item height is set only when the camera list was rebuilt; light item height
            // is always set.
            comboBoxLights.ItemHeight = 38;
        }

        /// <summary>
        /// The selected index is restored by position, which relies on the traversal order and item
        /// count staying the same. A shrinking list can make the index out of range.
        /// </summary>
        private void UpdateComboBoxSceneElementsVisibility()
        {
            // backup selected index of combobox, if it will be reset by pulling a new window element
            var tempCurrentIndex = comboBoxSceneElements.SelectedIndex;

            // import scene graph nodes with LINQ function to list
            var allNodes = SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse();

            // Only element types are listed here; bounding containers are handled by the cabinet
            // refresh.
            comboBoxSceneElements.Items.Clear();

            // traverse every single child from scene and map it into window element
            foreach (var sceneElement in allNodes)
            {
                // Disabled items use Tomato with white text, which differs from the initial fill.
                if (sceneElement is ObjContainer)
                {
                    foreach (var objPolygonGroup in (sceneElement as ObjContainer).ObjPolygonGroups)
                    {
                        ComboItem newSceneElement = new ComboItem(objPolygonGroup.ObjGroupName)
                        { Text = objPolygonGroup.ObjGroupName };

                        if (!objPolygonGroup.IsEnabled)
                        {
                            newSceneElement.BackColor = System.Drawing.Color.Tomato;
                            newSceneElement.ForeColor = System.Drawing.Color.White;
                        }

                        comboBoxSceneElements.Items.Add(newSceneElement);
                    }
                }

                if (sceneElement is PolygonContainer)
                {
                    ComboItem newSceneElement = new ComboItem((sceneElement as PolygonContainer).Name)
                    { Text = (sceneElement as PolygonContainer).Name };

                    if (!(sceneElement as PolygonContainer).IsEnabled)
                    {
                        newSceneElement.BackColor = System.Drawing.Color.Tomato;
                        newSceneElement.ForeColor = System.Drawing.Color.White;
                    }

                    comboBoxSceneElements.Items.Add(newSceneElement);
                }

                if (sceneElement is PolygonExtension)
                {
                    ComboItem newSceneElement = new ComboItem((sceneElement as PolygonExtension).Name)
                    { Text = (sceneElement as PolygonExtension).Name };

                    if (!(sceneElement as PolygonExtension).IsEnabled)
                    {
                        newSceneElement.BackColor = System.Drawing.Color.Tomato;
                        newSceneElement.ForeColor = System.Drawing.Color.White;
                    }
                       

                    comboBoxSceneElements.Items.Add(newSceneElement);
                }

                if (sceneElement is SphereExtension sphere && !sphere.Name.Equals("Sphere"))
                {
                    ComboItem newSceneElement = new ComboItem((sceneElement as SphereExtension).Name)
                    { Text = (sceneElement as SphereExtension).Name };

                    if (!(sceneElement as SphereExtension).IsEnabled)
                    {
                        newSceneElement.BackColor = System.Drawing.Color.Tomato;
                        newSceneElement.ForeColor = System.Drawing.Color.White;
                    }

                    comboBoxSceneElements.Items.Add(newSceneElement);
                }
            }

            // The index is restored after the rebuild, and an index of -1 leaves nothing selected.
            comboBoxSceneElements.SelectedIndex = tempCurrentIndex;
        }

        /// <summary>
        /// This uses the same cabinet filter as AddComboboxValues and must stay in step with it.
        /// </summary>
        private void UpdateComboBoxCabinetsVisibility()
        {
            // backup selected index of combobox, if it will be reset by pulling a new window element
            var tempCurrentIndex = comboBoxCabinets.SelectedIndex;

            // import scene graph nodes with LINQ function to list
            var allNodes = SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse();

            // Cleared before rebuilding so that entries are not duplicated.
            comboBoxCabinets.Items.Clear();

            // traverse every single child from scene and map it into window element
            foreach (var sceneElement in allNodes)
            {
                if (sceneElement is BoundingContainer)
                {
                    var newSceneElement = new ComboItem((sceneElement as BoundingContainer).Name)
                    { Text = (sceneElement as BoundingContainer).Name };

                    if (!(sceneElement as BoundingContainer).IsEnabled)
                    {
                        newSceneElement.BackColor = System.Drawing.Color.Tomato;
                        newSceneElement.ForeColor = System.Drawing.Color.White;
                    }

                    // populate cabinet buttons that contain the term "Cabinet"
                    if ((sceneElement as BoundingContainer).Name.Contains("Cabinet") && (sceneElement as BoundingContainer).Name != "Cabinet0")
                        comboBoxCabinets.Items.Add(newSceneElement);
                }

                if (sceneElement is ComplexBoundingContainer)
                {
                    var newSceneElement = new ComboItem((sceneElement as ComplexBoundingContainer).Name)
                    { Text = (sceneElement as ComplexBoundingContainer).Name };

                    if (!(sceneElement as ComplexBoundingContainer).IsEnabled)
                    {
                        newSceneElement.BackColor = System.Drawing.Color.Tomato;
                        newSceneElement.ForeColor = System.Drawing.Color.White;
                    }

                    // populate cabinet buttons that contain the term "Cabinet"
                    if ((sceneElement as ComplexBoundingContainer).Name.Contains("Cabinet") && (sceneElement as ComplexBoundingContainer).Name != "Cabinet0")
                        comboBoxCabinets.Items.Add(newSceneElement);
                }
            }

            // The selection is restored by index, so the list order must be stable.
            comboBoxCabinets.SelectedIndex = tempCurrentIndex;
        }

        /// <summary>
        /// Applies the switch value to every node whose name matches the selected item. Duplicate
        /// names all change together.
        /// </summary>
        private void switchButtonSceneElementVisibility_ValueChanged(object sender, EventArgs e)
        {
            // return if selected item is null
            if (comboBoxSceneElements.SelectedItem == null) return;

            // import scene graph nodes with LINQ function to list
            var allNodes = SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse();

            // traverse every single child from scene and map it into window element
            foreach (var sceneElement in allNodes)
            {
                if (sceneElement is ObjContainer)
                {
                    foreach (var objPolygonGroup in (sceneElement as ObjContainer).ObjPolygonGroups)
                    {
                        // A matching group and all of its polygons take on the new visibility.
                        if (objPolygonGroup.ObjGroupName == comboBoxSceneElements.SelectedItem.ToString())
                        {
                            // change appearance of parent element, too
                            objPolygonGroup.IsEnabled = switchButtonSceneElementVisibility.Value;

                            // change appearance of everey polygon container
                            foreach (var polygonExtension in objPolygonGroup.Polygons)
                            {
                                polygonExtension.IsEnabled = switchButtonSceneElementVisibility.Value;
                            }
                        }
                    }
                }

                // Element names are matched through the item's ToString, which relies on ComboItem
                // returning its text.
                if (sceneElement is PolygonContainer && (sceneElement as PolygonContainer).Name == comboBoxSceneElements.SelectedItem.ToString())
                {
                    (sceneElement as PolygonContainer).IsEnabled = switchButtonSceneElementVisibility.Value;
                }

                // Spheres, including the excluded "Sphere" node, are matched by name.
                if (sceneElement is SphereExtension && (sceneElement as SphereExtension).Name == comboBoxSceneElements.SelectedItem.ToString())
                {
                    (sceneElement as SphereExtension).IsEnabled = switchButtonSceneElementVisibility.Value;
                }

                // Polygon extensions are matched the same way.
                if (sceneElement is PolygonExtension && (sceneElement as PolygonExtension).Name == comboBoxSceneElements.SelectedItem.ToString())
                {
                    (sceneElement as PolygonExtension).IsEnabled = switchButtonSceneElementVisibility.Value;
                }
            }

            // update combobox items with new visibility setting of this item
            UpdateComboBoxSceneElementsVisibility();
        }
    }
}
