using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

using DevComponents.DotNetBar;

using MultiLang;

using SharpGL;
using SharpGL.SceneGraph.Core;

using CoreExtension.PrimitivesExtension;

using PelvaTor.Forms;

namespace PelvaTor
{
    public partial class PelvaTor
    {
        /// <summary>
        /// Updates the texture at the selected scene element. 
        /// </summary>
        /// <param name="updateAlphaChannel">If true only update the alpha channel of texture. Others false.</param>
        /// <param name="element">The scene element which texture shall be changed.</param>
        /// <param name="visibility">The transparency share in percent, from 0 to 100.</param>
        private void UpdateTexture(bool updateAlphaChannel, SceneElement element, int visibility = 100)
        {
            if (!updateAlphaChannel && textBoxTextureOffsetX.Text == string.Empty)
            {
                return;
            }

            if (!updateAlphaChannel && textBoxTextureOffsetY.Text == string.Empty)
            {
                return;
            }

            if (!updateAlphaChannel && textBoxTextureScaleU.Text == string.Empty)
            {
                return;
            }

            if (!updateAlphaChannel && textBoxTextureScaleV.Text == string.Empty)
            {
                return;
            }

            if (!updateAlphaChannel && textBoxTextureShininess.Text == string.Empty)
            {
                return;
            }

            // 100 % visibility equals 0 % transparency.
            int alphaChannelValue;

            // A visibility argument below 100 overrides the slider; at 100 the slider value is
            // used. Visibility and alpha are inverted: 30 % visible gives 255 - round(76.5) = 255
            // - 77 = 178, 100 % gives 0.
            if (visibility < 100)
            {
                alphaChannelValue = 255 - (int)Math.Round(255 * (visibility / 100f));
            }
            else
            {
                alphaChannelValue = 255 - (int)Math.Round(255 * (sliderTextureAlpha.Value / 100f));
            }

            if (element is PolygonContainer)
            {
                if (updateAlphaChannel)
                {
                    // For a container the last polygon carries the reference material; its alpha,
                    // texture and image are copied onto every polygon and triangle so the whole
                    // container renders with one texture.
                    var lastPolygon = ((PolygonContainer)element).Polygons.Last();

                    if (lastPolygon.MaterialExt.HasVaryingAlphaChannelValues)
                    {
                        return;
                    }

                    if (lastPolygon.MaterialExt == null)
                    {
                        return;
                    }

                    lastPolygon.MaterialExt.AlphaChannelValue = alphaChannelValue;
                    // The assets dictionary is refreshed from the reference material before the
                    // copy loop, so every polygon and triangle receives the texture built with the
                    // new alpha value.
                    SceneControlExtension.UpdateTextureInAssetsDictionary(lastPolygon.MaterialExt);

                    foreach (var polygon in ((PolygonContainer)element).Polygons)
                    {
                        polygon.MaterialExt.AlphaChannelValue = lastPolygon.MaterialExt.AlphaChannelValue;
                        polygon.MaterialExt.Texture = lastPolygon.MaterialExt.Texture;
                        polygon.MaterialExt.Image = lastPolygon.MaterialExt.Image;

                        foreach (var triangle in polygon.Triangles)
                        {
                            triangle.MaterialExt.AlphaChannelValue = lastPolygon.MaterialExt.AlphaChannelValue;
                            triangle.MaterialExt.Texture = lastPolygon.MaterialExt.Texture;
                            triangle.MaterialExt.Image = lastPolygon.MaterialExt.Image;
                        }
                    }
                }
                else
                {
                    // Only the last and the first polygon of the container receive the new offset,
                    // scale, rotation and shininess; for a single-polygon container both are the
                    // same object.
                    var lastPolygon = ((PolygonContainer)element).Polygons.Last();

                    lastPolygon.MaterialExt.LinearTransformation.TranslateX = (float)Convert.ToDouble(textBoxTextureOffsetX.Text);
                    lastPolygon.MaterialExt.LinearTransformation.TranslateY = (float)Convert.ToDouble(textBoxTextureOffsetY.Text);
                    lastPolygon.MaterialExt.LinearTransformation.ScaleX = (float)Convert.ToDouble(textBoxTextureScaleU.Text);
                    lastPolygon.MaterialExt.LinearTransformation.ScaleY = (float)Convert.ToDouble(textBoxTextureScaleV.Text);

                    // Polygons take the slider value as RotateX, while spheres below take it as
                    // RotateZ.
                    lastPolygon.MaterialExt.LinearTransformation.RotateX = sliderTextureRotation.Value;
                    // UV coordinates are recomputed right after the transformation is set, so they
                    // reflect the new offset, scale and rotation.
                    lastPolygon.UpdateUVs();

                    lastPolygon.MaterialExt.SetSpecularShininess((float)Convert.ToDouble(textBoxTextureShininess.Text));
                    var firstPolygon = ((PolygonContainer)element).Polygons.First();

                    firstPolygon.MaterialExt.LinearTransformation.TranslateX = (float)Convert.ToDouble(textBoxTextureOffsetX.Text);
                    firstPolygon.MaterialExt.LinearTransformation.TranslateY = (float)Convert.ToDouble(textBoxTextureOffsetY.Text);
                    firstPolygon.MaterialExt.LinearTransformation.ScaleX = (float)Convert.ToDouble(textBoxTextureScaleU.Text);
                    firstPolygon.MaterialExt.LinearTransformation.ScaleY = (float)Convert.ToDouble(textBoxTextureScaleV.Text);

                    firstPolygon.MaterialExt.LinearTransformation.RotateX = sliderTextureRotation.Value;
                    firstPolygon.UpdateUVs();

                    firstPolygon.MaterialExt.SetSpecularShininess((float)Convert.ToDouble(textBoxTextureShininess.Text));

                    ((PolygonContainer)element).Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                }
            }
            else if (element is PolygonExtension)
            {
                if (updateAlphaChannel)
                {
                    var polygon = (PolygonExtension)element;

                    if (polygon.MaterialExt.HasVaryingAlphaChannelValues)
                    {
                        return;
                    }

                    if (polygon.MaterialExt == null)
                    {
                        return;
                    }

                    polygon.MaterialExt.AlphaChannelValue = alphaChannelValue;
                    SceneControlExtension.UpdateTextureInAssetsDictionary(polygon.MaterialExt);

                    ((PolygonExtension)element).MaterialExt.AlphaChannelValue = polygon.MaterialExt.AlphaChannelValue;
                    ((PolygonExtension)element).MaterialExt.Texture = polygon.MaterialExt.Texture;
                    ((PolygonExtension)element).MaterialExt.Image = polygon.MaterialExt.Image;

                    foreach (var triangle in ((PolygonExtension)element).Triangles)
                    {
                        triangle.MaterialExt.AlphaChannelValue = polygon.MaterialExt.AlphaChannelValue;
                        triangle.MaterialExt.Texture = polygon.MaterialExt.Texture;
                        triangle.MaterialExt.Image = polygon.MaterialExt.Image;
                    }
                }
                else
                {
                    var polygon = (PolygonExtension)element;

                    polygon.MaterialExt.LinearTransformation.TranslateX = (float)Convert.ToDouble(textBoxTextureOffsetX.Text);
                    polygon.MaterialExt.LinearTransformation.TranslateY = (float)Convert.ToDouble(textBoxTextureOffsetY.Text);
                    polygon.MaterialExt.LinearTransformation.ScaleX = (float)Convert.ToDouble(textBoxTextureScaleU.Text);
                    polygon.MaterialExt.LinearTransformation.ScaleY = (float)Convert.ToDouble(textBoxTextureScaleV.Text);

                    polygon.MaterialExt.LinearTransformation.RotateX = sliderTextureRotation.Value;
                    polygon.UpdateUVs();

                    polygon.MaterialExt.SetSpecularShininess((float)Convert.ToDouble(textBoxTextureShininess.Text));

                    polygon.Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                }
            }
            else if (element is SphereExtension)
            {
                var sphere = (SphereExtension)element;
                // The sphere is removed from the OpenGL context before any change and created
                // again at the end; both branches reach CreateInContext, and the early returns in
                // the alpha branch create it again before returning.
                sphere.DestroyInContext(SceneControlExtension.SceneControl.OpenGL);

                if (updateAlphaChannel)
                {
                    if (sphere.MaterialExt.HasVaryingAlphaChannelValues)
                    {
                        sphere.CreateInContext(SceneControlExtension.SceneControl.OpenGL);
                        return;
                    }

                    if (sphere.MaterialExt == null)
                    {
                        sphere.CreateInContext(SceneControlExtension.SceneControl.OpenGL);
                        return;
                    }

                    sphere.MaterialExt.AlphaChannelValue = alphaChannelValue;
                    SceneControlExtension.UpdateTextureInAssetsDictionary(sphere.MaterialExt);
                }
                else
                {
                    sphere.MaterialExt.LinearTransformation.TranslateX = (float)Convert.ToDouble(textBoxTextureOffsetX.Text);
                    sphere.MaterialExt.LinearTransformation.TranslateY = (float)Convert.ToDouble(textBoxTextureOffsetY.Text);
                    sphere.MaterialExt.LinearTransformation.ScaleX = (float)Convert.ToDouble(textBoxTextureScaleU.Text);
                    sphere.MaterialExt.LinearTransformation.ScaleY = (float)Convert.ToDouble(textBoxTextureScaleV.Text);

                    sphere.MaterialExt.SetSpecularShininess((float)Convert.ToDouble(textBoxTextureShininess.Text));

                    sphere.MaterialExt.LinearTransformation.RotateZ = sliderTextureRotation.Value;
                    // The rotation is applied both to the material mapping and to the sphere's own
                    // transformation.
                    sphere.Transformation.RotateZ = sliderTextureRotation.Value;
                    sphere.UpdateUVs();
                }
                
                sphere.CreateInContext(SceneControlExtension.SceneControl.OpenGL);
            }
            else
            {
                // Any other element type is reported on the footer panel and left unchanged.
                ProcessInfoMessageOnFooterPanel(ml.ml_string(554, "Texture cannot be changed at element"));
            }
        }

        /// <summary>
        /// Reset floats in TextBoxItem with respect to culture convention.
        /// </summary>
        /// <param name="text">The input text</param>
        /// <returns>Converted text</returns>
        private string ValidateTextBoxFloatInput(string text)
        {
            try
            {
                Convert.ToDouble(text);
            }
            catch (Exception)
            {
                return string.Empty;
            }

            // Only de-DE and en-US swap the decimal separator: "1.5" becomes "1,5" under de-DE and
            // "1,5" becomes "1.5" under en-US. Other cultures keep the text unchanged.
            switch (AppSettings.CurrentCulture.ToString())
            {
                case "de-DE":
                    return text.Contains(".") ? text.Replace(".", ",") : text;
                case "en-US":
                    return text.Contains(",") ? text.Replace(",", ".") : text;
                default:
                    return text;
            }
        }

        #region Texture editor handling

        /// <summary>
        /// Occurs when text is changed in the text box.
        /// Updates the texture in editor mode.
        /// </summary>
        /// <param name="sender">The object which triggered the event.</param>
        /// <param name="e">The event object.</param>
        private void textBoxTextureOffsetX_TextChanged(object sender, EventArgs e)
        {
            // In this case do not validate because this leads to IndexOutOfRange exception.
            if (!_comboBoxSelectedIndexHasChanged)
            {
                // Assigning Text raises this handler again; the second pass sees already
                // normalised text.
                textBoxTextureOffsetX.Text = ValidateTextBoxFloatInput(textBoxTextureOffsetX.Text);
            }

            // Nothing is applied while a scene loads or while the text is not a float, such as an
            // empty box or a lone sign.
            if (_sceneIsLoading || !FloatInputIsValid(textBoxTextureOffsetX.Text))
            {
                return;
            }

            // Only a change raised by this text box updates the texture.
            if (!sender.Equals(textBoxTextureOffsetX))
            {
                return;
            }

            // In this case do not validate because this leads to IndexOutOfRange exception.
            if (!_comboBoxSelectedIndexHasChanged)
            {
                // While the group combo box changes its selection the fields are filled
                // programmatically, so neither normalising nor updating happens.
                UpdateTexture(false, false, 100);
            }
        }
        /// <summary>
        /// Occurs when text is changed in the text box.
        /// Updates the texture in editor mode.
        /// </summary>
        /// <param name="sender">The object which triggered the event.</param>
        /// <param name="e">The event object.</param>
        private void textBoxTextureOffsetY_TextChanged(object sender, EventArgs e)
        {
            // In this case do not validate because this leads to IndexOutOfRange exception.
            if (!_comboBoxSelectedIndexHasChanged)
            {
                textBoxTextureOffsetY.Text = ValidateTextBoxFloatInput(textBoxTextureOffsetY.Text);
            }

            if (_sceneIsLoading || !FloatInputIsValid(textBoxTextureOffsetY.Text))
            {
                return;
            }

            if (!sender.Equals(textBoxTextureOffsetY))
            {
                return;
            }

            // In this case do not validate because this leads to IndexOutOfRange exception.
            if (!_comboBoxSelectedIndexHasChanged)
            {
                UpdateTexture(false, false, 100);
            }
        }
        /// <summary>
        /// Occurs when text is changed in the text box.
        /// Updates the texture in editor mode.
        /// </summary>
        /// <param name="sender">The object which triggered the event.</param>
        /// <param name="e">The event object.</param>
        private void textBoxTextureScaleU_TextChanged(object sender, EventArgs e)
        {
            // In this case do not validate because this leads to IndexOutOfRange exception.
            if (!_comboBoxSelectedIndexHasChanged)
            {
                textBoxTextureScaleU.Text = ValidateTextBoxFloatInput(textBoxTextureScaleU.Text);
            }

            if (_sceneIsLoading || !FloatInputIsValid(textBoxTextureScaleU.Text))
            {
                return;
            }

            if (!sender.Equals(textBoxTextureScaleU))
            {
                return;
            }

            // In this case do not validate because this leads to IndexOutOfRange exception.
            if (!_comboBoxSelectedIndexHasChanged)
            {
                UpdateTexture(false, false, 100);
            }
        }
        /// <summary>
        /// Occurs when text is changed in the text box.
        /// Updates the texture in editor mode.
        /// </summary>
        /// <param name="sender">The object which triggered the event.</param>
        /// <param name="e">The event object.</param>
        private void textBoxTextureScaleV_TextChanged(object sender, EventArgs e)
        {
            // In this case do not validate because this leads to IndexOutOfRange exception.
            if (!_comboBoxSelectedIndexHasChanged)
            {
                textBoxTextureScaleV.Text = ValidateTextBoxFloatInput(textBoxTextureScaleV.Text);
            }

            if (_sceneIsLoading || !FloatInputIsValid(textBoxTextureScaleV.Text))
            {
                return;
            }

            if (!sender.Equals(textBoxTextureScaleV))
            {
                return;
            }

            // In this case do not validate because this leads to IndexOutOfRange exception.
            if (!_comboBoxSelectedIndexHasChanged)
            {
                UpdateTexture(false, false, 100);
            }
        }
        /// <summary>
        /// Occurs when text is changed in the text box.
        /// Updates the texture in editor mode.
        /// </summary>
        /// <param name="sender">The object which triggered the event.</param>
        /// <param name="e">The event object.</param>
        private void textBoxTextureShininess_TextChanged(object sender, EventArgs e)
        {
            // In this case do not validate because this leads to IndexOutOfRange exception.
            if (!_comboBoxSelectedIndexHasChanged)
            {
                textBoxTextureShininess.Text = ValidateTextBoxFloatInput(textBoxTextureShininess.Text);

                if (textBoxTextureShininess.Text == string.Empty)
                {
                    return;
                }

                // Set upper limit to 100.
                if (Convert.ToDouble(textBoxTextureShininess.Text) > 100)
                {
                    return;
                }
            }

            if (_sceneIsLoading || !FloatInputIsValid(textBoxTextureShininess.Text))
            {
                return;
            }

            if (!sender.Equals(textBoxTextureShininess))
            {
                return;
            }

            // In this case do not validate because this leads to IndexOutOfRange exception.
            if (!_comboBoxSelectedIndexHasChanged)
            {
                UpdateTexture(false, false, 100);
            }
        }

        /// <summary>
        /// Check for invalid input.
        /// </summary>
        /// <param name="text">Input to be parsed as float.</param>
        /// <returns>True when input can be parsed as float, false otherwise.</returns>
        private bool FloatInputIsValid(string text)
        {
            float result;
            // float.TryParse uses the current culture, so the separator accepted here follows the
            // same culture as the normalising above.
            return float.TryParse(text, out result);
        }

        /// <summary>
        /// Occurs, when value changes in slider.
        /// Updates texture in editor mode.
        /// </summary>
        /// <param name="sender">The object which triggered the method.</param>
        /// <param name="e">The event arguments.</param>
        private void sliderTextureRotation_ValueChanged(object sender, EventArgs e)
        {
            if (_sceneIsLoading)
            {
                return;
            }

            if (!FloatInputIsValid(sliderTextureRotation.Text))
            {
                return;
            }

            if (!sender.Equals(sliderTextureRotation))
            {
                return;
            }

            // The slider text is kept equal to its integer value so that the float check above
            // passes on the next change.
            sliderTextureRotation.Text = sliderTextureRotation.Value.ToString();
            UpdateTexture(false, false, 100);
        }

        /// <summary>
        /// Save alpha value on mouse down at the time.
        /// </summary>
        /// <param name="sender">The object which triggered this method.</param>
        /// <param name="e">The mouse event arguments.</param>
        private void sliderTextureAlpha_MouseDown(object sender, MouseEventArgs e)
        {
            _mouseDownAlphaValueSlider = true;
            // The value at press time lets MouseUp skip the update when the drag ends where it
            // started.
            _mouseDownAlphaValue = sliderTextureAlpha.Value;
        }

        /// <summary>
        /// Is called when left mouse button is detected.
        /// If alpha value has changed then update the texture
        /// with respect to the new alpha value.
        /// </summary>
        /// <param name="sender">The object which triggered the event.</param>
        /// <param name="e">The mouse event arguments.</param>
        private void sliderTextureAlpha_MouseUp(object sender, MouseEventArgs e)
        {
            try
            {
                _mouseDownAlphaValueSlider = false;

                if (_mouseDownAlphaValue == sliderTextureAlpha.Value)
                {
                    return;
                }

                // The slider value is clamped to 0–100 so the visibility computation yields an
                // alpha between 0 and 255.
                if (sliderTextureAlpha.Value < 0)
                {
                    sliderTextureAlpha.Value = 0;
                }

                if (sliderTextureAlpha.Value > 100)
                {
                    sliderTextureAlpha.Value = 100;
                }

                // true selects the alpha-only path; offset, scale and shininess text boxes are
                // ignored there.
                UpdateTexture(true, false, 100);
            }
            catch (Exception)
            {
                ProcessInfoMessageOnFooterPanel(ml.ml_string(665, "Transparency changing failed"));
            }
        }

        /// <summary>
        /// Mouse enter detected, mouse is moving above
        /// alpha value selector.
        /// </summary>
        /// <param name="sender">The object which triggered the event.</param>
        /// <param name="e">The event arguments.</param>
        private void sliderTextureAlpha_MouseEnter(object sender, EventArgs e)
        {
            _mouseEnteredAlphaValueSlider = true;
        }

        /// <summary>
        /// Mouse left detected, mouse is no longer above
        /// alpha value selector.
        /// </summary>
        /// <param name="sender">The object which triggered the event.</param>
        /// <param name="e">The event arguments.</param>
        private void sliderTextureAlpha_MouseLeave(object sender, EventArgs e)
        {
            _mouseEnteredAlphaValueSlider = false;
        }

        /// <summary>
        /// Is called when value in selector for alpha value has changed.
        /// </summary>
        /// <param name="sender">The object which triggered this method.</param>
        /// <param name="e">The event arguments.</param>
        private void sliderTextureAlpha_Click(object sender, EventArgs e)
        {
            // A click goes through the same checks as a value change, including the mouse-over
            // requirement.
            sliderTextureAlpha_ValueChanged(sender, e);
        }

        /// <summary>
        /// This method is called, when alpha value selector value is changing.
        /// The value will be set and changed texture is created.
        /// </summary>
        /// <param name="sender">The object which triggered this method.</param>
        /// <param name="e">The event arguments.</param>
        private void sliderTextureAlpha_ValueChanging(object sender, CancelIntValueEventArgs e)
        {
            if (_sceneIsLoading)
            {
                return;
            }

            if (!FloatInputIsValid(sliderTextureAlpha.Text))
            {
                return;
            }

            if (!sender.Equals(sliderTextureAlpha))
            {
                return;
            }

            // The text is synced before forwarding, since the change handler rejects text that is
            // not a valid float.
            sliderTextureAlpha.Text = sliderTextureAlpha.Value.ToString();

            sliderTextureAlpha_ValueChanged(sender, e);
        }

        /// <summary>
        /// This method is called, when alpha value selector value has changed.
        /// Alpha channel for the actual element will be changed.
        /// </summary>
        /// <param name="sender">The object which triggered this method.</param>
        /// <param name="e">The event arguments.</param>
        private void sliderTextureAlpha_ValueChanged(object sender, EventArgs e)
        {
            try
            {
                if (_sceneIsLoading)
                {
                    return;
                }

                if (!FloatInputIsValid(sliderTextureAlpha.Text))
                {
                    return;
                }

                if (!sender.Equals(sliderTextureAlpha))
                {
                    return;
                }

                // Only changes made while the mouse is over the slider apply, so programmatic
                // value changes, such as loading a selection, do not alter the texture.
                if (!_mouseEnteredAlphaValueSlider)
                {
                    return;
                }

                // A disabled slider is never applied; the gallery click enables it after a new
                // texture is chosen.
                if (!sliderTextureAlpha.Enabled)
                {
                    return;
                }

                if (sliderTextureAlpha.Value < 0)
                {
                    sliderTextureAlpha.Value = 0;
                }

                if (sliderTextureAlpha.Value > 100)
                {
                    sliderTextureAlpha.Value = 100;
                }

                sliderTextureAlpha.Text = sliderTextureAlpha.Value.ToString();

                UpdateTexture(true, false, 100);
            }
            catch (Exception)
            {
                ProcessInfoMessageOnFooterPanel(ml.ml_string(665, "Transparency changing failed"));
            }
        }

        /// <summary>
        /// Method will be called when selected index changed in the group combo box.
        /// First element in the new group will be highlighted in the scene.
        /// </summary>
        /// <param name="sender">The object which triggered the event.</param>
        /// <param name="e">The emtpy event arguments.</param>
        private void comboBoxItemTextureGroups_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (!sender.Equals(comboBoxItemTextureGroups))
            {
                return;
            }

            // Focus to group, first item in group will be focused.
            TextureGroups.TryGetValue(comboBoxItemTextureGroups.Text, out List<PolygonContainer> actualGroup);

            if (actualGroup == null)
            {
                return;
            }

            if (actualGroup.Count > 0)
            {
                var firstGroupItem = actualGroup.First();
                // Selecting the first member by name in the scene element combo box makes it the
                // current element.
                comboBoxSceneElements.SelectedItem = firstGroupItem.Name;
            }
        }

        /// <summary>
        /// Opens a form to create a new texture group to create a mapping at once
        /// for all scene elements of the group.
        /// </summary>
        /// <param name="sender">The object which triggered the event.</param>
        /// <param name="e">The empty event arguments.</param>
        private void buttonItemNewTextureGroup_Click(object sender, EventArgs e)
        {
            // The form fills TextureGroups and the ChangedSceneElements queue; both are read again
            // when it closes.
            var createGroupsForm = new CreateTextureGroupForm(SceneControlExtension, TextureGroups, ChangedSceneElements);
            createGroupsForm.FormClosed += createGroupsForm_FormClosed;
            createGroupsForm.Show();
        }

        private void createGroupsForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            // The queue is drained fully. Only PolygonContainer entries are re-textured; other
            // dequeued elements are discarded.
            while (ChangedSceneElements.Count > 0)
            {
                ChangedSceneElements.TryDequeue(out var polyOrSphere);

                if (polyOrSphere != null)
                {
                    if (polyOrSphere is PolygonContainer)
                    {
                        // UpdateTexture reads the text boxes and slider, so the container is
                        // chosen first and keeps its own values.
                        comboBoxSceneElements.SelectedItem = polyOrSphere.Name;
                        UpdateTexture(false, (PolygonContainer)polyOrSphere);
                    }
                }
            }

            // The group list is rebuilt from scratch, so removed groups disappear and no name is
            // listed twice.
            comboBoxItemTextureGroups.Items.Clear();

            if (TextureGroups.Count > 0)
            {
                foreach (KeyValuePair<string, List<PolygonContainer>> group in TextureGroups)
                {
                    comboBoxItemTextureGroups.Items.Add(group.Key);
                    SceneControlExtension.CreateTextureMappingGroup(group.Value);

                    // This runs once for every group inside the loop, after that group's mapping
                    // is created.
                    UpdateTextureGroups();
                }

                // Set first group item in polygon list (if item exists ...)
                comboBoxItemTextureGroups.SelectedIndex = 0;

                // Index 0 is set first so SelectedItem is not null; the first group's first member
                // is then selected.
                if (TextureGroups[comboBoxItemTextureGroups.SelectedItem.ToString()].Count > 0)
                {
                    var firstGroupItem = TextureGroups[comboBoxItemTextureGroups.SelectedItem.ToString()].First();
                    comboBoxSceneElements.SelectedItem = firstGroupItem.Name;
                }
            }
        }

        /// <summary>
        /// Get the group for each polygon and sphere scene element.
        /// </summary>
        /// <param name="container">The polygon or sphere scene element.</param>
        public string GetTextureGroupNameByContainer(PolygonContainer container)
        {
            foreach (KeyValuePair<string, List<PolygonContainer>> group in TextureGroups)
            {
                foreach (var containerInGroup in group.Value)
                {
                    // Reference comparison; a container found in several groups yields the first
                    // group in dictionary order.
                    if (containerInGroup == container)
                    {
                        return group.Key;
                    }
                }
            }

            // An empty string means the container belongs to no group.
            return string.Empty;
        }
        #endregion

        /// <summary>
        /// Update the combo box with the folders in the texture path.
        /// </summary>
        private void UpdateTextureCategoriesComboBox()
        {
            if (UseViewerMode)
            {
                return;
            }

            ProcessInfoMessageOnFooterPanel(ml.ml_string(611, "Textures are loading"));

            try
            {
                // CreateSubKey opens the key, creating it when absent, so reading the value can
                // fail when it is not set and is caught below.
                var regBaseKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\\3DGENERATOR");

                if (regBaseKey != null)
                {
                    var texturePath = regBaseKey.GetValue("TexturPfad");
                    regBaseKey.Close();
                    _defaultTexturePath = texturePath.ToString();

                    var directories = new List<string>(System.IO.Directory.EnumerateDirectories(_defaultTexturePath));

                    foreach (var directory in directories)
                    {
                        // Only the last path segment is listed; the full path is rebuilt from
                        // _defaultTexturePath when a category is chosen.
                        comboBoxTextureCategories.Items.Add(System.IO.Path.GetFileName(directory));
                    }
                }

                // Selecting index 0 raises the category selection handler, which fills the
                // gallery.
                if (comboBoxTextureCategories.Items.Count > 0)
                {
                    comboBoxTextureCategories.SelectedIndex = 0;
                }                
            }
            catch (Exception)
            {
                // Any failure, including a missing registry value or folder, only logs and leaves
                // the category list as it is.
                _logger.Info(ml.ml_string(612, "Texture path invalid and text loading doesn't work"));
            }
        }

        /// <summary>
        /// Update the texture gallery based on the selected folder in the texture path.
        /// 
        /// Only .jpg, .png, .bmp and .gif files are loaded.
        /// </summary>
        private void UpdateTextureCategoryGallery()
        {
            if (UseViewerMode)
            {
                return;
            }

            ProcessInfoMessageOnFooterPanel(ml.ml_string(611, "Textures are loading"));

            // Old gallery items are removed before loading, so switching category never mixes
            // images.
            galleryContainerTextures.SubItems.Clear();
            var directoryInfo = new System.IO.DirectoryInfo(_currentSelectedTextureGalleryPath);
            var extensions = new [] { ".jpg", ".png", ".bmp", ".gif" };
            var files = GetFilesByExtensions(directoryInfo, extensions);

            // The counter starts at 1 and gives each label a distinct name within one load.
            int count = 1;
            foreach (var fileInfo in files)
            {
                var label = new LabelItemExtension("galleryItem" + count) { FullImageName = fileInfo.FullName }; 
                label.Click += GalleryLabelClick;
                label.MouseEnter += label_MouseEnter;
                label.MouseLeave += label_MouseLeave;
                // The file image is disposed right after a 48x48 copy is made, so the file is not
                // held open by the gallery.
                using (var image = Image.FromFile(fileInfo.FullName))
                {
                    label.Image = new Bitmap(image, new Size(48, 48));
                }
                label.Tooltip = fileInfo.Name;
                galleryContainerTextures.SubItems.Add(label);
                count++;
            }

            galleryContainerTextures.Refresh();
        }

        /// <summary>
        /// Set background color to a standard color.
        /// </summary>
        /// <param name="sender">The label which is editing.</param>
        /// <param name="e">The emtpy event arguments.</param>
        private void label_MouseLeave(object sender, EventArgs e)
        {
            if (sender is LabelItemExtension)
            {
                var myLabel = (LabelItemExtension)sender;
                myLabel.BackColor = Color.White;
            }
        }

        /// <summary>
        /// Set background light gray when mouse enters the label.
        /// </summary>
        /// <param name="sender">The label which is editing.</param>
        /// <param name="e">The empty event arguments.</param>
        private void label_MouseEnter(object sender, EventArgs e)
        {
            if (sender is LabelItemExtension)
            {
                var myLabel = (LabelItemExtension)sender;
                myLabel.BackColor = Color.LightGray;
            }
        }

        /// <summary>
        /// Occurs when texture is clicked in texture category gallery of the texture editor.
        /// </summary>
        /// <param name="sender">The selected label object.</param>
        /// <param name="e">The empty event arguments.</param>
        private void GalleryLabelClick(object sender, EventArgs e)
        {
            // No texture changeable when no scene element is selected
            if (_currentSelectedSceneElement == null)
            {
                ProcessInfoMessageOnFooterPanel(ml.ml_string(502, "Please select scene element"));
                return;
            }

            try
            {
                if (sender is LabelItemExtension myLabel && _currentSelectedSceneElement != null)
                {
                    if (_currentSelectedSceneElement is PolygonContainer)
                    {
                        // Polygon was selected - change only its texture
                        _logger.Info(ml.ml_string(503, "Gallery label clicked - changing texture"));
                        var lastPolygon = ((PolygonContainer)_currentSelectedSceneElement).Polygons.Last();
                        // The old path is read before the loop overwrites it and is handed to
                        // ChangeTexture.
                        var oldTexturePath = lastPolygon.MaterialExt.TexturePath;
                       
                        foreach (var polygon in ((PolygonContainer)_currentSelectedSceneElement).Polygons)
                        {
                            polygon.MaterialExt.TexturePath = myLabel.FullImageName;
                            polygon.MaterialExt.HasVaryingAlphaChannelValues = false;
                            // Every polygon and triangle gets the same new path, alpha reset and
                            // removal range of 50, so the container stays uniform.
                            polygon.MaterialExt.TransparentBackgroundRemovalValueRange = 50;

                            foreach (var triangle in polygon.Triangles)
                            {
                                triangle.MaterialExt.TexturePath = myLabel.FullImageName;
                                triangle.MaterialExt.HasVaryingAlphaChannelValues = false;
                                triangle.MaterialExt.TransparentBackgroundRemovalValueRange = 50;
                            }

                            sliderTextureAlpha.Enabled = true;
                        }

                        ChangeTexture((PolygonContainer)_currentSelectedSceneElement, oldTexturePath, false);
                    }
                    else if (_currentSelectedSceneElement is PolygonExtension)
                    {
                        // Single Polygon was selected.
                        _logger.Info(ml.ml_string(503, "Gallery label clicked - changing texture"));
                        var polygon = (PolygonExtension) _currentSelectedSceneElement;
                        var oldTexturePath = polygon.MaterialExt.TexturePath;

                        polygon.MaterialExt.TexturePath = myLabel.FullImageName;
                        polygon.MaterialExt.HasVaryingAlphaChannelValues = false;
                        polygon.MaterialExt.TransparentBackgroundRemovalValueRange = 50;
                        sliderTextureAlpha.Enabled = true;

                        ChangeTexture((PolygonExtension)_currentSelectedSceneElement, oldTexturePath, false);
                    }
                    else if (_currentSelectedSceneElement is SphereExtension)
                    {
                        // Sphere was selected.
                        _logger.Info(ml.ml_string(503, "Gallery label clicked - changing texture"));
                        var sphere = (SphereExtension) _currentSelectedSceneElement;
                        var oldTexturePath = sphere.MaterialExt.TexturePath;

                        sphere.MaterialExt.TexturePath = myLabel.FullImageName;
                        sphere.MaterialExt.HasVaryingAlphaChannelValues = false;
                        sphere.MaterialExt.TransparentBackgroundRemovalValueRange = 50;
                        sliderTextureAlpha.Enabled = true;

                        ChangeTexture((SphereExtension)_currentSelectedSceneElement, oldTexturePath, false);
                    }
                }
            }
            catch (Exception)
            {
                ProcessInfoMessageOnFooterPanel(ml.ml_string(666, "Texture changing failed"));
            }
        }

        /// <summary>
        /// Get the image files under open directory.
        /// </summary>
        /// <param name="dir">The directory to search in.</param>
        /// <param name="extensions">The possible file types.</param>
        /// <returns>The FileInfo's of files.</returns>
        public static IEnumerable<System.IO.FileInfo> GetFilesByExtensions(System.IO.DirectoryInfo dir, string[] extensions)
        {
            // Subfolders are searched too, and the extension match ignores case, so ".JPG" is
            // included.
            return dir.GetFiles("*", System.IO.SearchOption.AllDirectories).Where(f => extensions.Contains(f.Extension, StringComparer.OrdinalIgnoreCase));
        }

        /// <summary>
        /// Update texture categories gallery when a new category is selected.
        /// </summary>
        /// <param name="sender">The object which triggered the event.</param>
        /// <param name="e">The empty event arguments.</param>
        private void comboBoxTextureCategories_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The path is built from the stored root and the category name that was shown in the
            // combo box.
            _currentSelectedTextureGalleryPath = _defaultTexturePath + "\\" + comboBoxTextureCategories.Text;
            UpdateTextureCategoryGallery();            
        }
    }
}
