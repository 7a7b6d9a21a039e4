/*
 * Links the cabinet and scene-element pickers on the main screen to the 3D scene. Each handler
 * walks the whole scene tree with Traverse() and matches elements by name against the selected
 * combo entry. Selecting an element fills the texture fields and redraws its outline in
 * HitElementOutline. Double-clicking the view ray-casts an element, derives its name and selects
 * it in the combo box, then toggles visibility on a right click or redraws the outline otherwise.
 * The shared _comboBoxSelectedIndexHasChanged flag is set while code fills the text boxes, so
 * their TextChanged handlers do not write those values back into the scene.
 */
#region using Directives

using System;
using System.Linq;
using System.Windows.Forms;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Core;
using CoreExtension.CoreExtension;
using CoreExtension.ImportContainer;
using CoreExtension.PrimitivesExtension;
using System.Collections.Generic;

#endregion

namespace PelvaTor
{
    public partial class PelvaTor : Form
	{
		#region m a i n - S c r e e n

		#region Cabinets group functions

		/// <summary>
		/// Shows or hides every cabinet whose name equals the selected entry. It checks both
		/// container kinds, then refreshes the cabinet combo box's display of visibility.
		/// </summary>
		private void switchCabinetVisibility_ValueChanged(object sender, EventArgs e)
		{
			// With no cabinet selected there is no name to match, and SelectedItem.ToString()
			// below needs a non-null item.
			if (comboBoxCabinets.SelectedItem == null)
				return;

			// The two scoped blocks test the same element as a BoundingContainer and then as a
			// ComplexBoundingContainer, so every matching element of either kind takes the
			// switch's value.
			foreach (var sceneElement in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse())
			{
				{
					var boundingContainer = sceneElement as BoundingContainer;
					if (boundingContainer != null &&
						boundingContainer.Name == comboBoxCabinets.SelectedItem.ToString())
					{
						boundingContainer.IsEnabled = switchButtonCabinetVisibilty.Value;
					}
				}

				{
					var boundingContainer = sceneElement as ComplexBoundingContainer;
					if (boundingContainer != null &&
						boundingContainer.Name == comboBoxCabinets.SelectedItem.ToString())
					{
						boundingContainer.IsEnabled = switchButtonCabinetVisibilty.Value;
					}
				}
			}

			// Runs after the loop, so the combo box reflects the new IsEnabled states.
			UpdateComboBoxCabinetsVisibility();
		}

		/// <summary>
		/// Makes the picked entry the current selection and outlines it. It loads that element's
		/// material values into the texture controls, then enables only the controls that apply to
		/// its kind.
		/// </summary>
		private void comboBoxSceneElements_SelectedIndexChanged(object sender, EventArgs e)
		{
			// A false result from StopPreviewRendering abandons the selection change before
			// anything is cleared.
			if (!StopPreviewRendering())
			{
				return;
			}
			// Clears the previous outline first, so only the new selection is drawn.
			this.SceneControlExtension.HitElementOutline.Children.Clear();

			// Index -1 means nothing is selected: texture editing and the visibility switch are
			// disabled, and the current element is forgotten.
			if (comboBoxSceneElements.SelectedIndex == -1)
			{
				this.ribbonBarTextureModify.Enabled = false;
				this.switchButtonSceneElementVisibility.Enabled = false;
				_currentSelectedSceneElement = null;
				return;
			}

			this.ribbonBarTextureModify.Enabled = true;
			this.switchButtonSceneElementVisibility.Enabled = true;

			// Every element is visited and none ends the loop, so a later element with the same
			// name overrides the current selection and the fields set by an earlier match.
			foreach (SceneElement sceneElement in this.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse())
			{
				// OBJ imports are matched per polygon group by ObjGroupName, not by the
				// container's own name.
				if (sceneElement is ObjContainer)
				{
					foreach (var objPolygonGroup in (sceneElement as ObjContainer).ObjPolygonGroups)
					{
						if (objPolygonGroup.ObjGroupName == comboBoxSceneElements.SelectedItem.ToString())
						{ 
							this._currentSelectedSceneElement = objPolygonGroup;

							foreach(var polygon in objPolygonGroup.Polygons)
							{
								SetHitElementOutline(polygon);
							}
							this.switchButtonSceneElementVisibility.Value = objPolygonGroup.IsEnabled;
						}

						// The flag guards the texture controls' change handlers while the fields
						// are reset, so filling them does not write back to the material. It is
						// set and cleared for every group of every ObjContainer, matching or not,
						// so the fields end up reset; the visibility switch shows the matching
						// group.
						_comboBoxSelectedIndexHasChanged = true;

						this.textBoxTextureOffsetX.Text = "";
						this.textBoxTextureOffsetY.Text = "";
						this.textBoxTextureScaleU.Text = "";
						this.textBoxTextureScaleV.Text = "";
						this.textBoxTextureShininess.Text = "";
						this.sliderTextureRotation.Value = 0;
						this.sliderTextureAlpha.Value = 100;
						this.sliderTextureAlpha.Text = "";
						this.sliderTextureAlpha.Enabled = false;
						this.sliderItemTextureBackgroundRemoveAccuracy.Value = 0;

						_comboBoxSelectedIndexHasChanged = false;
					}
				}

				// For a polygon container, the last polygon's material supplies every field value
				// and decides whether the container belongs to a texture group.
				if (sceneElement is PolygonContainer && sceneElement.Name == comboBoxSceneElements.SelectedItem.ToString())
				{
					PolygonContainer polyTemp = sceneElement as PolygonContainer;
					this._currentSelectedSceneElement = sceneElement;
					var lastPolygon = ((PolygonContainer)sceneElement).Polygons.Last();
					if (!lastPolygon.MaterialExt.IsMemberOfTextureGroup)
					{
						// Clears the texture-group picker, since this container is in no group.
						this.comboBoxItemTextureGroups.SelectedIndex = -1;

						// The last polygon's IsTriangulated flag picks the outline style for all
						// polygons in the container.
						if (lastPolygon.MaterialExt.IsMemberOfTextureGroup == false && lastPolygon.IsTriangulated)
						{
							foreach (PolygonExtension polygon in ((PolygonContainer)sceneElement).Polygons)
							{
								SetHitElementOutlineTriangulated(polygon);
							}

						}
						else
						{
							foreach (PolygonExtension polygon in ((PolygonContainer)sceneElement).Polygons)
							{
								SetHitElementOutline(polygon);
							}
						}
						
					}
					else
					{
						// For a texture-group member, this finds the group that lists a container
						// of the same name. The group is selected in the picker, and all of its
						// containers are outlined together.
						List<PolygonContainer> polyTempList = new List<PolygonContainer>();
						foreach (var pair in TextureGroups)
						{
							foreach (var poly in pair.Value)
							{
								if (sceneElement.Name == poly.Name)
								{
									this.comboBoxItemTextureGroups.SelectedItem = pair.Key;
									polyTempList = pair.Value;
									// The break leaves only the inner loop, so the remaining
									// groups are still scanned, and a later group that also lists
									// the name replaces the choice.
									break;
								}
							}
						}

						if (polyTempList.Count > 0)
						{
							foreach (PolygonContainer polygonContainer in polyTempList)
							{
								foreach (PolygonExtension polygon in polygonContainer.Polygons)
								{
									if (polygon.IsTriangulated)
									{
										SetHitElementOutlineTriangulated(polygon);
									}
									else
									{
										// Non-triangulated polygons in a group use the
										// texture-group outline style, not the single-element one.
										SetHitElementOutlineTextureGroup(polygon);
									}
								}
							}
						}

					}

					// Guards the texture controls while they are filled from the material.
					_comboBoxSelectedIndexHasChanged = true;
					this.textBoxTextureOffsetX.Text = lastPolygon.MaterialExt.LinearTransformation.TranslateX.ToString(AppSettings.CurrentCulture);
					this.textBoxTextureOffsetY.Text = lastPolygon.MaterialExt.LinearTransformation.TranslateY.ToString(AppSettings.CurrentCulture);
					this.textBoxTextureScaleU.Text = lastPolygon.MaterialExt.LinearTransformation.ScaleX.ToString(AppSettings.CurrentCulture);
					this.textBoxTextureScaleV.Text = lastPolygon.MaterialExt.LinearTransformation.ScaleY.ToString(AppSettings.CurrentCulture);
					this.textBoxTextureShininess.Text = lastPolygon.MaterialExt.GetSpecularShininess().ToString(AppSettings.CurrentCulture);
					this.sliderTextureRotation.Value = Convert.ToInt32(lastPolygon.MaterialExt.LinearTransformation.RotateX);
					// Turns the 0–255 alpha into the slider's 0–100 value. The alpha is scaled to
					// 0–100, rounded and subtracted from 100. For example, alpha 255 gives 0,
					// alpha 128 gives 100 - round(50.2) = 50, and alpha 0 gives 100.
					this.sliderTextureAlpha.Value = 100 - (int)Math.Round(((float)lastPolygon.MaterialExt.AlphaChannelValue * 0.003921569f) * 100.0f);
					this.sliderTextureAlpha.Text = this.sliderTextureAlpha.Value.ToString();
					// The alpha slider is usable only when the material has one alpha value across
					// all its parts.
					this.sliderTextureAlpha.Enabled = !lastPolygon.MaterialExt.HasVaryingAlphaChannelValues;

					this.switchButtonSceneElementVisibility.Value = polyTemp.IsEnabled;
					this.sliderItemTextureBackgroundRemoveAccuracy.Value = lastPolygon.MaterialExt.TransparentBackgroundRemovalValueRange;

					_comboBoxSelectedIndexHasChanged = false;
				}
				else if (sceneElement is PolygonExtension && sceneElement.Name == comboBoxSceneElements.SelectedItem.ToString())
				{
					PolygonExtension polyTemp = sceneElement as PolygonExtension;
					this._currentSelectedSceneElement = sceneElement;

					SetHitElementOutline(polyTemp);

					_comboBoxSelectedIndexHasChanged = true;
					this.textBoxTextureOffsetX.Text = polyTemp.MaterialExt.LinearTransformation.TranslateX.ToString(AppSettings.CurrentCulture);
					this.textBoxTextureOffsetY.Text = polyTemp.MaterialExt.LinearTransformation.TranslateY.ToString(AppSettings.CurrentCulture);
					this.textBoxTextureScaleU.Text = polyTemp.MaterialExt.LinearTransformation.ScaleX.ToString(AppSettings.CurrentCulture);
					this.textBoxTextureScaleV.Text = polyTemp.MaterialExt.LinearTransformation.ScaleY.ToString(AppSettings.CurrentCulture);
					this.textBoxTextureShininess.Text = polyTemp.MaterialExt.GetSpecularShininess().ToString(AppSettings.CurrentCulture);
					this.sliderTextureRotation.Value = Convert.ToInt32(polyTemp.MaterialExt.LinearTransformation.RotateZ);
					this.sliderTextureAlpha.Value = 100 - (int)Math.Round(((float)polyTemp.MaterialExt.AlphaChannelValue * 0.003921569f) * 100.0f);
					this.sliderTextureAlpha.Text = this.sliderTextureAlpha.Value.ToString();
					this.sliderTextureAlpha.Enabled = !polyTemp.MaterialExt.HasVaryingAlphaChannelValues;
					this.switchButtonSceneElementVisibility.Value = polyTemp.IsEnabled;
					this.sliderItemTextureBackgroundRemoveAccuracy.Value = polyTemp.MaterialExt.TransparentBackgroundRemovalValueRange;

					_comboBoxSelectedIndexHasChanged = false;

				}
				else if (sceneElement is SphereExtension && sceneElement.Name == comboBoxSceneElements.SelectedItem.ToString())
				{
					SphereExtension sphereTemp = sceneElement as SphereExtension;
					this._currentSelectedSceneElement = sceneElement;

					SetHitElementOutline(sphereTemp);

					_comboBoxSelectedIndexHasChanged = true;
					this.textBoxTextureOffsetX.Text = sphereTemp.MaterialExt.LinearTransformation.TranslateX.ToString(AppSettings.CurrentCulture);
					this.textBoxTextureOffsetY.Text = sphereTemp.MaterialExt.LinearTransformation.TranslateY.ToString(AppSettings.CurrentCulture);
					this.textBoxTextureScaleU.Text = sphereTemp.MaterialExt.LinearTransformation.ScaleX.ToString(AppSettings.CurrentCulture);
					this.textBoxTextureScaleV.Text = sphereTemp.MaterialExt.LinearTransformation.ScaleY.ToString(AppSettings.CurrentCulture);
					this.textBoxTextureShininess.Text = sphereTemp.MaterialExt.GetSpecularShininess().ToString(AppSettings.CurrentCulture);
					this.sliderTextureRotation.Value = Convert.ToInt32(sphereTemp.MaterialExt.LinearTransformation.RotateZ);
					this.sliderTextureAlpha.Value = 100 - (int)Math.Round(((float)sphereTemp.MaterialExt.AlphaChannelValue * 0.003921569f) * 100.0f);
					this.sliderTextureAlpha.Text = this.sliderTextureAlpha.Value.ToString();
					this.sliderTextureAlpha.Enabled = !sphereTemp.MaterialExt.HasVaryingAlphaChannelValues;
					this.switchButtonSceneElementVisibility.Value = sphereTemp.IsEnabled;
					this.sliderItemTextureBackgroundRemoveAccuracy.Value = sphereTemp.MaterialExt.TransparentBackgroundRemovalValueRange;

					_comboBoxSelectedIndexHasChanged = false;
				}
			}

			// Runs once, after the scan, on whatever element ended up current. Spheres and OBJ
			// groups cannot edit offset or scale, and OBJ groups also lose the texture ribbon
			// bars.
			if (_currentSelectedSceneElement is SphereExtension || _currentSelectedSceneElement is ObjPolygonGroup)
			{
				this.textBoxTextureOffsetX.Enabled = false;
				this.textBoxTextureOffsetY.Enabled = false;
				this.textBoxTextureScaleU.Enabled = false;
				this.textBoxTextureScaleV.Enabled = false;

				if (_currentSelectedSceneElement is ObjPolygonGroup)
				{
					this.ribbonBarTextureModify.Enabled = false;
					this.ribbonBarTextureBackground.Enabled = false;
					this.ribbonBarTextureGallery.Enabled = false;
				}

			}
			else
			{
				this.textBoxTextureOffsetX.Enabled = true;
				this.textBoxTextureOffsetY.Enabled = true;
				this.textBoxTextureScaleU.Enabled = true;
				this.textBoxTextureScaleV.Enabled = true;
				this.ribbonBarTextureModify.Enabled = true;
				this.ribbonBarTextureBackground.Enabled = true;
				this.ribbonBarTextureGallery.Enabled = true;
			}
			
		}


		/// <summary>
		/// Loads the selected cabinet's position into the X/Y/Z boxes in hundredths of scene units
		/// and sets the visibility switch to match.
		/// </summary>
		private void comboBoxCabinets_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (!StopPreviewRendering())
			{
				return;
			}
			// Removes any element outline when a cabinet is picked.
			this.SceneControlExtension.HitElementOutline.Children.Clear();

			if (comboBoxCabinets.SelectedIndex == -1)
			{
				this.switchButtonCabinetVisibilty.Enabled = false;
				return;
			}

			// Set before the boxes are written, so their TextChanged handlers do not move the
			// cabinet back. It is cleared once a matching cabinet has been written.
			_comboBoxSelectedIndexHasChanged = true;
			this.switchButtonCabinetVisibilty.Enabled = true;


			foreach (SceneElement sceneElement in this.SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse())
			{
				var boundingContainer = sceneElement as BoundingContainer;
				if (boundingContainer != null &&
					boundingContainer.Name == comboBoxCabinets.SelectedItem.ToString())
				{
					// A BoundingContainer shows its Offset scaled by 100 and rounded; for example,
					// X = 1.237 displays as 124.
					this.textBoxCabinetPosX.Text = ((int)Math.Round((boundingContainer.Offset.X - 0.0f) * 100.0f)).ToString(AppSettings.CurrentCulture);
					this.textBoxCabinetPosY.Text = ((int)Math.Round((boundingContainer.Offset.Y - 0.0f) * 100.0f)).ToString(AppSettings.CurrentCulture);
					this.textBoxCabinetPosZ.Text = ((int)Math.Round((boundingContainer.Offset.Z - 0.0f) * 100.0f)).ToString(AppSettings.CurrentCulture);
					this.switchButtonCabinetVisibilty.Value = boundingContainer.IsEnabled;

					_comboBoxSelectedIndexHasChanged = false;
				}
				else
				{
					var complexBoundingContainer = sceneElement as ComplexBoundingContainer;
					if (complexBoundingContainer != null &&
						complexBoundingContainer.Name == comboBoxCabinets.SelectedItem.ToString())
					{
						// A ComplexBoundingContainer shows its MinVertex instead, with the same
						// scaling.
						this.textBoxCabinetPosX.Text = ((int)Math.Round((complexBoundingContainer.MinVertex.X - 0.0f) * 100.0f)).ToString(AppSettings.CurrentCulture);
						this.textBoxCabinetPosY.Text = ((int)Math.Round((complexBoundingContainer.MinVertex.Y - 0.0f) * 100.0f)).ToString(AppSettings.CurrentCulture);
						this.textBoxCabinetPosZ.Text = ((int)Math.Round((complexBoundingContainer.MinVertex.Z - 0.0f) * 100.0f)).ToString(AppSettings.CurrentCulture);
						this.switchButtonCabinetVisibilty.Value = complexBoundingContainer.IsEnabled;

						_comboBoxSelectedIndexHasChanged = false;
					}
				}
			}
		}

		/// <summary>
		/// Moves the selected cabinet when the user edits X. It returns early for another sender,
		/// while the combo box is filling the boxes, for empty text, and while a scene is loading.
		/// </summary>
		private void textBoxCabinetPosX_TextChanged(object sender, EventArgs e)
		{
			if (!sender.Equals(this.textBoxCabinetPosX)
				|| _comboBoxSelectedIndexHasChanged
				|| this.textBoxCabinetPosX.Text == String.Empty
				|| this._sceneIsLoading)
			{
				return;
			}

			// A non-empty result from ValidateTextBoxFloatInput replaces the typed text, and the
			// cabinet moves; an empty result leaves both unchanged.
			var validatedTextBox = ValidateTextBoxFloatInput(this.textBoxCabinetPosX.Text);

			if (!validatedTextBox.Equals(String.Empty))
			{
				this.textBoxCabinetPosX.Text = validatedTextBox;
				ChangeCabinetPosition();
			}
		}

		/// <summary>
		/// Same flow as the X handler, for the Y box.
		/// </summary>
		private void textBoxCabinetPosY_TextChanged(object sender, EventArgs e)
		{
			if (!sender.Equals(this.textBoxCabinetPosY)
				|| _comboBoxSelectedIndexHasChanged
				|| this.textBoxCabinetPosY.Text == String.Empty
				|| this._sceneIsLoading)
			{
				return;
			}

			var validatedTextBox = ValidateTextBoxFloatInput(this.textBoxCabinetPosY.Text);

			if (!validatedTextBox.Equals(String.Empty))
			{
				this.textBoxCabinetPosY.Text = validatedTextBox;
				ChangeCabinetPosition();
			}
		}

		/// <summary>
		/// Same flow as the X handler, for the Z box.
		/// </summary>
		private void textBoxCabinetPosZ_TextChanged(object sender, EventArgs e)
		{
			if (!sender.Equals(this.textBoxCabinetPosZ)
				|| _comboBoxSelectedIndexHasChanged
				|| this.textBoxCabinetPosZ.Text == String.Empty
				|| this._sceneIsLoading)
			{
				return;
			}

			var validatedTextBox = ValidateTextBoxFloatInput(this.textBoxCabinetPosZ.Text);

			if (!validatedTextBox.Equals(String.Empty))
			{
				this.textBoxCabinetPosZ.Text = validatedTextBox;
				ChangeCabinetPosition();
			}
		}

		/// <summary>
		/// Reads all three boxes, divides each by 100, and moves the selected cabinet there; typing
		/// 250, 0, 80 gives the vertex (2.5, 0, 0.8).
		/// </summary>
		private void ChangeCabinetPosition()
		{
			// A box left empty or holding no number moves nothing; the cabinet moves again once
			// that box holds a number, whose handler calls this with all three values.
			if (!FloatInputIsValid(this.textBoxCabinetPosX.Text) || !FloatInputIsValid(this.textBoxCabinetPosY.Text) || !FloatInputIsValid(this.textBoxCabinetPosZ.Text))
			{
				return;
			}

			// Only BoundingContainer elements named like the selected cabinet are matched here,
			// and each is moved through MoveTo with the scene's OpenGL context.
			foreach (var sceneElement in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse())
			{
				var boundingContainer = sceneElement as BoundingContainer;
				if (boundingContainer != null &&
					boundingContainer.Name == comboBoxCabinets.SelectedItem.ToString())
				{
					var vertex = new Vertex(
						((float)Convert.ToDouble(this.textBoxCabinetPosX.Text) / 100.0f) + 0.0f,
						((float)Convert.ToDouble(this.textBoxCabinetPosY.Text) / 100.0f) + 0.0f,
						((float)Convert.ToDouble(this.textBoxCabinetPosZ.Text) / 100.0f) + 0.0f);

					boundingContainer.MoveTo(vertex, this.SceneControlExtension.SceneControl.OpenGL);
				}
			}
		}

		#endregion

		#endregion

		#region S c e n e C o n t r o l e x t e n s i o n - E v e n t s
		/// <summary>
		/// Selects the element under the cursor on a double click. A right click then toggles its
		/// visibility; any other button outlines it along with its texture group or container.
		/// </summary>
		private void SceneControlExtension_MouseDoubleClick(object sender, MouseEventArgs e)
		{
			if(!StopPreviewRendering())
			{
				return;
			}
			// In viewer mode a left double click does nothing; a Shift double click is ignored in
			// every mode.
			if (this.AppSettings.ViewerMode && e.Button == MouseButtons.Left)
			{
				return;
			}

			if ((ModifierKeys & Keys.Shift) == Keys.Shift)
			{
				return;
			}

			// Ray-casts from the click position in control pixels; null means no element was hit.
			var hitElement = this.SceneControlExtension.DoHitTestWithRayTracer(e.X, e.Y);

			if (hitElement == null)
			{
				// Clicking empty space clears the selection.
				comboBoxSceneElements.SelectedIndex = -1;
				return;
			}

			var polyExtension = hitElement as PolygonExtension;

			if (polyExtension != null)
			{
				// Polygons of a split shape carry a suffix that this strips, so the name matches
				// the combo entry. For example, "Shelf_Top" becomes "Shelf" by dropping the last
				// four characters.
				string elementName = polyExtension.Name;
				if (elementName.Contains("_Top"))
				{
					elementName = elementName.Substring(0, elementName.Length - 4);
				}
				else if (elementName.Contains("_Bottom"))
				{
					elementName = elementName.Substring(0, elementName.Length - 7);
				}
				else if (elementName.Contains("_Edge"))
				{
					elementName = elementName.Substring(0, elementName.Length - 5);
				}
				else if (elementName.Contains("obj:"))
				{
					// For names holding "obj:", the fourth colon-separated field is used:
					// "obj:a:b:Door" yields "Door". With three or fewer fields the name is kept as
					// is.
					var splittedName = elementName.Split(':');
					if (splittedName.Length > 3)
					{
						elementName = splittedName.ElementAt(3);
					}
				}

				DevComponents.Editors.ComboItem comboBoxEntry = null;
				// Finds the combo entry whose text equals the derived name, with no early exit, so
				// the last match wins. If nothing matches, null is selected.
				foreach (var item in comboBoxSceneElements.Items)
				{
					var comboItem = item as DevComponents.Editors.ComboItem;
					if (comboItem != null &&
						   comboItem.Text == elementName)
					{
						comboBoxEntry = comboItem;
					}
				}

				comboBoxSceneElements.SelectedItem = comboBoxEntry;


				// A right double click flips the visibility switch and removes the outline;
				// outlining happens only for other buttons.
				if (e.Button == MouseButtons.Right)
				{
					this.switchButtonSceneElementVisibility.Value = !this.switchButtonSceneElementVisibility.Value;
					this.SceneControlExtension.HitElementOutline.Children.Clear();
				}
				else
				{
					// Reached in viewer mode only by buttons other than left and right, which
					// select but do not outline.
					if (this.AppSettings.ViewerMode)
					{
						return;
					}
					this.SceneControlExtension.HitElementOutline.Children.Clear();


					// Outline priority: the whole texture group containing the name, else the
					// polygon container with that name, else the first OBJ group whose name
					// contains it, else the hit polygon alone.
					List<PolygonContainer> polyTempList = new List<PolygonContainer>();
					foreach (var pair in TextureGroups)
					{
						foreach (var poly in pair.Value)
						{
							if (elementName == poly.Name)
							{
								polyTempList = pair.Value;
								// The break exits only the inner loop, so a later group listing
								// the same name replaces this list.
								break;
							}
						}
					}

					if (polyTempList.Count > 0)
					{
						foreach (PolygonContainer polygonContainer in polyTempList)
						{
							foreach (PolygonExtension polygon in polygonContainer.Polygons)
							{
								if (polygon.IsTriangulated)
								{
									SetHitElementOutlineTriangulated(polygon);
								}
								else
								{
									SetHitElementOutlineTextureGroup(polygon);
								}
							}
						}
					}
					else
					{
						var polygonContainer = this.GetPolygonContainerByName(elementName);
						// Matched by substring, not equality; see GetObjContainerByName.
						var ObjContainer = this.GetObjContainerByName(elementName);
						
						if (polygonContainer != null)
						{
							foreach (PolygonExtension polygon in polygonContainer.Polygons)
							{
								if (polygon.IsTriangulated)
								{
									SetHitElementOutlineTriangulated(polygon);
								}
								else
								{
									SetHitElementOutline(polygon);
								}
							}
						}
						else if(ObjContainer != null)
						{
							foreach (PolygonExtension polygon in ObjContainer.Polygons)
							{
								if (polygon.IsTriangulated)
								{
									SetHitElementOutlineTriangulated(polygon);
								}
								else
								{
									SetHitElementOutline(polygon);
								}
							}
						}
						else
						{
							var polygon = polyExtension as PolygonExtension;
							if (polygon.IsTriangulated)
							{
								SetHitElementOutlineTriangulated(polygon);
							}
							else
							{
								SetHitElementOutline(polygon);
							}
						}
					}
				}
			}

			// Spheres are matched separately; a polygon hit is not a SphereExtension, so only one
			// of the two blocks runs.
			var sphere = hitElement as SphereExtension;

			if(sphere != null)
			{
				// The outline uses the sphere looked up by name through SceneControlExtension, not
				// the hit object itself.
				SphereExtension sphereExtension = this.SceneControlExtension.GetSphereExtensionByName(hitElement.Name);
				
				DevComponents.Editors.ComboItem comboBoxEntry = null;
				foreach (var item in comboBoxSceneElements.Items)
				{
					var comboItem = item as DevComponents.Editors.ComboItem;
					if (comboItem != null &&
						   comboItem.Text == hitElement.Name)
					{
						comboBoxEntry = comboItem;
					}
				}

				// Clears the outline before the combo change, so a right click leaves the sphere
				// unoutlined.
				this.SceneControlExtension.HitElementOutline.Children.Clear();
				comboBoxSceneElements.SelectedItem = comboBoxEntry;


				if (e.Button == MouseButtons.Right)
				{
					this.switchButtonSceneElementVisibility.Value = !this.switchButtonSceneElementVisibility.Value;
				}
				else
				{
					if (this.AppSettings.ViewerMode)
					{
						return;
					}
					SetHitElementOutline(sphereExtension);
				}
			}

			// Early returns above skip this refresh, for example on a miss or in viewer mode.
			UpdateComboBoxSceneElementsVisibility();
		}



		/// <summary>
		/// Returns the first PolygonContainer in the scene tree whose name equals the argument
		/// exactly, or null.
		/// </summary>
		private PolygonContainer GetPolygonContainerByName(string name)
		{
			return this.SceneControlExtension.SceneControl
				.Scene.SceneContainer.Traverse<PolygonContainer>()
				.FirstOrDefault(container => container != null && container.Name == name);
		}

		/// <summary>
		/// Flattens the polygon groups of every ObjContainer and returns the first whose Name
		/// contains the argument, so "Door" also matches "Door2"; null if none.
		/// </summary>
		private ObjPolygonGroup GetObjContainerByName(string name)
		{
			return this.SceneControlExtension.SceneControl
				.Scene.SceneContainer.Traverse<ObjContainer>().ToList().SelectMany(objContainer => objContainer.ObjPolygonGroups)
				.FirstOrDefault(group => group.Name.Contains(name));
		}

		/// <summary>
		/// Maps a _Top, _Bottom or _Edge polygon to the container named by its stripped base name.
		/// Any other name, including "obj:" names, returns null without a lookup.
		/// </summary>
		private PolygonContainer GetContainerForPolygonExtension(PolygonExtension polygon)
		{
			string elementName = polygon.Name;
			if (polygon.Name.Contains("_Top"))
			{
				// Drops as many trailing characters as the suffix is long: 4 for "_Top", 7 for
				// "_Bottom", 5 for "_Edge".
				elementName = elementName.Substring(0, elementName.Length - 4);
			}
			else if (elementName.Contains("_Bottom"))
			{
				elementName = elementName.Substring(0, elementName.Length - 7);
			}
			else if (elementName.Contains("_Edge"))
			{
				elementName = elementName.Substring(0, elementName.Length - 5);
			}
			else
			{
				return null;
			}
			
			return this.GetPolygonContainerByName(elementName);
		}

		#endregion
	}
}
