/*
 * Two click handlers on the main form: one applies an image file chosen by the user as the texture
 * of the selected scene element, the other picks the folder for the texture gallery. Texture
 * loading first requires a selection, then opens a file dialog and branches on the element's type
 * (PolygonContainer, PolygonExtension or SphereExtension). Each branch accepts only .png, .jpg,
 * .bmp or .gif, writes the new path and alpha settings into the material, enables the alpha slider
 * and hands the previous path to ChangeTexture. Folder choice sets
 * _currentSelectedTextureGalleryPath before calling UpdateTextureCategoryGallery and restores the
 * old value on a root-folder result or a failed load. Problems are reported through
 * ProcessInfoMessageOnFooterPanel with localized strings.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar;
using DevComponents.DotNetBar.Controls;
using CoreExtension.PrimitivesExtension;
using Environment = System.Environment;
using Image = System.Drawing.Image;
using SharpGL.SceneGraph.Shaders;
using NLog;
using System.Management;
using SceneControlExtension;
using SharpGL;
using SharpGL.SceneGraph.Core;
using DevComponents.DotNetBar.Scheduling;
using Newtonsoft.Json;

namespace PelvaTor
{
    public partial class PelvaTor : Form
    {
        private void buttonLoadTexture_Click(object sender, EventArgs e)
        {
            // With no selected element the dialog never opens and only message 502 is shown.
            if (_currentSelectedSceneElement == null)
            {
                ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(502, "Please select scene element"));
            }
            else
            {
                // The filter lists all files, so the extension check further down is the only
                // file-type gate.
                OpenFileDialog openFileDialog = new OpenFileDialog
                {
                    Filter = @"All files (*.*)|*.*"
                };


                // The try covers the dialog, the material writes and ChangeTexture, and any
                // exception from them ends in footer message 667.
                try
                {
                    if (openFileDialog.ShowDialog() == DialogResult.OK)
                    {
                        var selectedFileName = openFileDialog.FileName;
                        // An element of any type other than the three matched here falls through
                        // with no message and no change.
                        if (_currentSelectedSceneElement is PolygonContainer container)
                        {
                            // For a name without an extension, Path.GetExtension gives an empty
                            // string rather than null, which then fails the list check and shows
                            // message 505.
                            var extension = Path.GetExtension(selectedFileName);
                            if (extension == null)
                            {
                                ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(505,
                                    "Texture cannot be changed - wrong file type"));
                            }
                            else
                            {
                                // ToLower makes the check case-insensitive, so "photo.JPG" passes
                                // while ".jpeg" or ".tif" is rejected.
                                if (extension.ToLower() == ".png" || extension.ToLower() == ".jpg" ||
                                    extension.ToLower() == ".bmp" || extension.ToLower() == ".gif")
                                {
                                    _logger.Info(MultiLang.ml.ml_string(503,
                                        "Gallery label clicked - changing texture"));
                                    // The previous path is read from the last polygon alone,
                                    // before the loop overwrites it. An empty Polygons list makes
                                    // Last throw, and the catch reports message 667.
                                    var originTexturePath = container.Polygons.Last().MaterialExt.TexturePath;

                                    // Each polygon and each of its triangles gets the same path
                                    // and settings, so materials at both levels match after the
                                    // change.
                                    foreach (var p in container.Polygons)
                                    {
                                        p.MaterialExt.TexturePath = selectedFileName;
                                        p.MaterialExt.HasVaryingAlphaChannelValues = false;
                                        // Every texture change resets the removal range to 50 and
                                        // marks alpha as not varying, on polygons and triangles
                                        // alike.
                                        p.MaterialExt.TransparentBackgroundRemovalValueRange = 50;
                                        foreach (var t in p.Triangles)
                                        {
                                            t.MaterialExt.TexturePath = selectedFileName;
                                            t.MaterialExt.HasVaryingAlphaChannelValues = false;
                                            t.MaterialExt.TransparentBackgroundRemovalValueRange = 50;
                                        }

                                        sliderTextureAlpha.Enabled = true;
                                    }

                                    // ChangeTexture receives the container, the path held before
                                    // this change and false, after all materials already carry the
                                    // new path.
                                    ChangeTexture(container, originTexturePath,false);
                                }
                                else
                                {
                                    ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(505,
                                        "Texture cannot be changed - wrong file type"));
                                }
                            }
                        }
                        else if (_currentSelectedSceneElement is PolygonExtension polygon)
                        {
                            var extension = Path.GetExtension(selectedFileName);
                            if (extension == null)
                            {
                                ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(505,
                                    "Texture cannot be changed - wrong file type"));
                            }
                            else
                            {
                                if (extension.ToLower() == ".png" || extension.ToLower() == ".jpg" ||
                                    extension.ToLower() == ".bmp" || extension.ToLower() == ".gif")
                                {
                                    _logger.Info(MultiLang.ml.ml_string(503,
                                        "Gallery label clicked - changing texture"));

                                    // The old path must be read before the next line overwrites
                                    // it, since it is what ChangeTexture gets as the origin.
                                    var originTexturePath = polygon.MaterialExt.TexturePath;
                                    polygon.MaterialExt.TexturePath = selectedFileName;
                                    polygon.MaterialExt.HasVaryingAlphaChannelValues = false;
                                    polygon.MaterialExt.TransparentBackgroundRemovalValueRange = 50;
                                    sliderTextureAlpha.Enabled = true;
                                    // Same call shape as the container branch, with the single
                                    // polygon in place of the container.
                                    ChangeTexture(polygon, originTexturePath,false);
                                }
                                else
                                {
                                    ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(505,
                                        "Texture cannot be changed - wrong file type"));
                                }
                            }
                        }
                        else if (_currentSelectedSceneElement is SphereExtension sphere)
                        {
                            var extension = Path.GetExtension(selectedFileName);
                            if (extension == null)
                            {
                                ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(505,
                                    "Texture cannot be changed - wrong file type"));
                            }
                            else
                            {
                                if (extension.ToLower() == ".png" || extension.ToLower() == ".jpg" ||
                                    extension.ToLower() == ".bmp" || extension.ToLower() == ".gif")
                                {
                                    _logger.Info(MultiLang.ml.ml_string(503,
                                        "Gallery label clicked - changing texture"));

                                    // Sphere branch mirrors the polygon branch: the old path is
                                    // read first, then the material is updated and ChangeTexture
                                    // is called.
                                    var originTexturePath = sphere.MaterialExt.TexturePath;
                                    sphere.MaterialExt.TexturePath = selectedFileName;
                                    sphere.MaterialExt.HasVaryingAlphaChannelValues = false;
                                    sphere.MaterialExt.TransparentBackgroundRemovalValueRange = 50;
                                    sliderTextureAlpha.Enabled = true;
                                    ChangeTexture(sphere, originTexturePath,false);
                                }
                                else
                                {
                                    ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(505,
                                        "Texture cannot be changed - wrong file type"));
                                }
                            }
                        }
                    }
                }
                catch (Exception)
                {
                    // The exception detail is discarded; only the localized message reaches the
                    // user.
                    ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(667,
                        "Texture cannot be changed - File loading failed"));
                }
            }
        }

        /// <summary>
        /// Lets the user choose a gallery folder, keeping the current path so it can be put back.
        /// </summary>
        private void buttonChooseCategory_Click(object sender, EventArgs e)
        {
            string oldPath = _currentSelectedTextureGalleryPath;

            // The dialog starts at C:\, and the check below treats that same value as no choice
            // made.
            var fbd = new FolderBrowserDialog {SelectedPath = "C:\\"};

            // Cancelling leaves the field untouched and skips the reload.
            if (fbd.ShowDialog(this) != DialogResult.OK) return;

            // The field is assigned before the reload call, so UpdateTextureCategoryGallery runs
            // with the new folder in place.
            _currentSelectedTextureGalleryPath = fbd.SelectedPath;

            // If the dialog returns its starting folder "C:\" unchanged, the gallery is not
            // reloaded and the field is reset to oldPath.
            if (_currentSelectedTextureGalleryPath.Equals("C:\\"))
            {
                _currentSelectedTextureGalleryPath = oldPath;
                return;
            }

            try
            {
                // Any exception thrown here leads to message 603 and rolls the field back.
                UpdateTextureCategoryGallery();
            }
            catch (Exception)
            {
                ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(603,
                    "Gallery cannot be loaded - wrong path"));
                // Restores the path after a failed load, so the field keeps pointing at the
                // last gallery that loaded.
                _currentSelectedTextureGalleryPath = oldPath;
            }
        }
    }
}
