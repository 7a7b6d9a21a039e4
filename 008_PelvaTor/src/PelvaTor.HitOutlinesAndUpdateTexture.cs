/*
 * Draws red or cyan line outlines around picked scene elements as children of
 * SceneControlExtension.HitElementOutline, and uses Shift+left-click to build, grow, shrink or
 * delete texture groups of polygon containers. Groups live in the TextureGroups dictionary, keyed
 * by name; membership is read from the last polygon's MaterialExt.IsMemberOfTextureGroup flag.
 * After any group change the click handler rebuilds the texture-mapping group, refreshes UVs,
 * redraws cyan outlines for every member and updates the combo boxes. UpdateTexture applies
 * material changes either to the element selected in comboBoxSceneElements or to the whole scene.
 * It then copies the alpha value to every element of the same kind that shares its texture path.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using CoreExtension.ImportContainer;
using CoreExtension.PrimitivesExtension;
using DevComponents.DotNetBar;
using MultiLang;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Core;

namespace PelvaTor
{
    public partial class PelvaTor : Form
    {
        /// <summary>
        /// Draws a closed red outline: N vertices give N-1 consecutive segments plus the closing
        /// segment from last to first, so 4 vertices make 4 lines. The polygon needs at least one
        /// vertex, because Last() and First() throw on an empty sequence. Lines are added without
        /// clearing HitElementOutline, so callers clear it first when they want only this outline.
        /// </summary>
        private void SetHitElementOutline(PolygonExtension polygon)
        {
            for (var i = 0; i < polygon.Vertices.Count - 1; i++)
            {
                var line = new Line
                {
                    Start      = polygon.Vertices.ElementAt(i),
                    End        = polygon.Vertices.ElementAt(i + 1),
                    LineWidth  = 1f,
                    Color      = new GLColor(1.0f, 0.0f, 0.0f, 1.0f),
                    IsEnabled  = true,
                    Name       = "HitOutline"
                };

                SceneControlExtension.HitElementOutline.AddChild(line);
            }

            // Closing edge back to the first vertex; without it the outline would be open on one
            // side.
            var lastLine = new Line
            {
                Start      = polygon.Vertices.Last(),
                End        = polygon.Vertices.First(),
                LineWidth  = 1f,
                Color      = new GLColor(1.0f, 0.0f, 0.0f, 1.0f),
                IsEnabled  = true,
                Name       = "HitOutline"
            };

            SceneControlExtension.HitElementOutline.AddChild(lastLine);

            SceneControlExtension.ForcePushingDefaultTexture();
        }

        /// <summary>
        /// Sphere vertices are joined only as consecutive pairs, with no closing segment, so the
        /// outline is an open polyline. It uses a thinner 0.1 width than the polygon outlines.
        /// </summary>
        private void SetHitElementOutline(SphereExtension sphere)
        {
            var vertices = sphere.GetSphereVertices();

            for (var i = 0; i < vertices.Count() - 1; i++)
            {
                var line = new Line
                {
                    Start = vertices.ElementAt(i),
                    End = vertices.ElementAt(i + 1),
                    LineWidth = 0.1f,
                    Color = new GLColor(1.0f, 0.0f, 0.0f, 1.0f),
                    IsEnabled = true,
                    Name = "HitOutline"
                };

                SceneControlExtension.HitElementOutline.AddChild(line);
            }

            SceneControlExtension.ForcePushingDefaultTexture();
        }

        /// <summary>
        /// Same closed outline as SetHitElementOutline(PolygonExtension), but drawn in cyan, which
        /// marks members of a texture group rather than a single hit element.
        /// </summary>
        private void SetHitElementOutlineTextureGroup(PolygonExtension polygon)
        {
            for (var i = 0; i < polygon.Vertices.Count - 1; i++)
            {
                var line = new Line
                {
                    Start      = polygon.Vertices.ElementAt(i),
                    End        = polygon.Vertices.ElementAt(i + 1),
                    LineWidth  = 1f,
                    Color      = new GLColor(0.0f, 1.0f, 1.0f, 1.0f),
                    IsEnabled  = true,
                    Name       = "HitOutline"
                };

                SceneControlExtension.HitElementOutline.AddChild(line);
            }

            var lastLine = new Line
            {
                Start      = polygon.Vertices.Last(),
                End        = polygon.Vertices.First(),
                LineWidth  = 1f,
                Color      = new GLColor(0.0f, 1.0f, 1.0f, 1.0f),
                IsEnabled  = true,
                Name       = "HitOutline"
            };

            SceneControlExtension.HitElementOutline.AddChild(lastLine);

            SceneControlExtension.ForcePushingDefaultTexture();
        }

        /// <summary>
        /// Triangulated polygons are outlined from NonTriagulatedVertices, so the drawn edges are
        /// not the triangle edges. The result is an open red polyline with no closing segment. When
        /// that list is null the method returns before ForcePushingDefaultTexture is called.
        /// </summary>
        private void SetHitElementOutlineTriangulated(PolygonExtension polygon)
        {
            if (polygon.NonTriagulatedVertices == null)
            {
                return;
            }

            for (var i = 0; i < polygon.NonTriagulatedVertices.Count - 1; i++)
            {
                var line = new Line
                {
                    Start = polygon.NonTriagulatedVertices.ElementAt(i),
                    End = polygon.NonTriagulatedVertices.ElementAt(i + 1),
                    LineWidth = 1f,
                    Color = new GLColor(1.0f, 0.0f, 0.0f, 1.0f),
                    IsEnabled = true,
                    Name = "HitOutline"
                };

                SceneControlExtension.HitElementOutline.AddChild(line);
            }

            SceneControlExtension.ForcePushingDefaultTexture();
        }

        /// <summary>
        /// Sets every traversed scene element to enabled, including each polygon group of an
        /// ObjContainer. It then refreshes both visibility combo boxes so they match the scene.
        /// </summary>
        private void buttonItemShowAll_Click(object sender, EventArgs e)
        {
            foreach (var child in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse())
            {
                if (child is ObjContainer objContainer)
                {
                    foreach (var objPolygonGroup in objContainer.ObjPolygonGroups)
                    {
                        objPolygonGroup.IsEnabled = true;
                    }
                }

                child.IsEnabled = true;
            }

            UpdateComboBoxSceneElementsVisibility();
            UpdateComboBoxCabinetsVisibility();
        }

        /// <summary>
        /// Only Shift+left-click does anything, and only while a PolygonContainer is selected;
        /// other selected kinds get a footer message. If the selection is already in a texture
        /// group, the clicked container is added, rejected or removed. If it is not in a group, a
        /// new two-member group is formed from the selection and the clicked container.
        /// </summary>
        private void SceneControlExtension_MouseClick(object sender, MouseEventArgs e)
        {
            if ((ModifierKeys & Keys.Shift) == Keys.Shift && e.Button == MouseButtons.Left)
            {
                if (_currentSelectedSceneElement == null)
                {
                    return;
                }

                if (_currentSelectedSceneElement is ObjPolygonGroup)
                {
                    ProcessInfoMessageOnFooterPanel(ml.ml_string(664, "OBJ Polygon group cannot be added to the texture group"));
                    return;
                }

                if (_currentSelectedSceneElement is PolygonExtension)
                {
                    ProcessInfoMessageOnFooterPanel(ml.ml_string(600, "Single Polygon cannot be added to the texture group"));
                    return;
                }

                if (_currentSelectedSceneElement is SphereExtension)
                {
                    ProcessInfoMessageOnFooterPanel(ml.ml_string(553, "Texture group using a sphere is not possible"));
                    return;
                }

                if (_currentSelectedSceneElement is PolygonContainer)
                {
                    var currentSelectedContainer = _currentSelectedSceneElement as PolygonContainer;

                    // Group membership is judged only by the last polygon's material flag.
                    if (currentSelectedContainer.Polygons.Last().MaterialExt.IsMemberOfTextureGroup)
                    {
                        // Ray-traces from the click position; only a hit PolygonExtension or
                        // SphereExtension leads to any action.
                        var hitTest = SceneControlExtension.DoHitTestWithRayTracer(e.X, e.Y);
                        if (hitTest is PolygonExtension)
                        {

                            var hitContainer = GetContainerForPolygonExtension(hitTest as PolygonExtension);
                            // A polygon that does not belong to a PolygonContainer cannot join a
                            // group.
                            if (hitContainer == null)
                            {
                                ProcessInfoMessageOnFooterPanel(ml.ml_string(601, "Single polygon cannot be used to create a new texture group "));
                                return;
                            }

                            var textureGroup = GetTextureGroupNameByContainer(currentSelectedContainer);
                            var hitTextureGroup = GetTextureGroupNameByContainer(hitContainer);
                            // The group-name lookup yields string.Empty for a container that is in
                            // no group, so this branch adds a free container to the selection's
                            // group.
                            if (hitTextureGroup == string.Empty)
                            {
                                TextureGroups.TryGetValue(textureGroup, out var existingContainer);
                                if (existingContainer != null)
                                {
                                    existingContainer.Add(hitContainer);
                                    // The hit container takes its first and last polygons' RotateX
                                    // from the selected container, so the texture keeps the
                                    // group's orientation.
                                    hitContainer.Polygons.First().MaterialExt.LinearTransformation.RotateX = currentSelectedContainer.Polygons.First().MaterialExt.LinearTransformation.RotateX;
                                    hitContainer.Polygons.Last().MaterialExt.LinearTransformation.RotateX = currentSelectedContainer.Polygons.Last().MaterialExt.LinearTransformation.RotateX;

                                    // The mapping group is rebuilt from the updated member list so
                                    // the new member is included in the shared mapping.
                                    SceneControlExtension.CreateTextureMappingGroup(existingContainer);
                                }

                                // UpdateAllTexture and the success message run even when
                                // TryGetValue found no list and nothing was added.
                                UpdateAllTexture();
                                comboBoxSceneElements.SelectedItem = currentSelectedContainer.Name;
                                if (existingContainer != null && existingContainer.Count > 0)
                                {
                                    // Old outlines are cleared and every member is outlined again
                                    // in cyan, using the triangulated variant where needed.
                                    SceneControlExtension.HitElementOutline.Children.Clear();
                                    foreach (var container in existingContainer)
                                    {
                                        foreach (var polygon in container.Polygons)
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
                                ProcessInfoMessageOnFooterPanel(ml.ml_string(290, "Element added to texture group"));
                                return;
                            }
                            else if (hitTextureGroup != string.Empty && textureGroup != hitTextureGroup)
                            {
                                ProcessInfoMessageOnFooterPanel(ml.ml_string(291, "Element already part of another texture group"));
                                return;
                            }
                            else if (textureGroup == hitTextureGroup)
                            {
                                // Clicking a member of the selection's own group removes it from
                                // that group. Removal is only allowed while at least two members
                                // would remain.
                                TextureGroups.TryGetValue(textureGroup, out var existingContainer);
                                if (existingContainer != null)
                                {
                                    // Example: a group of 3 loses the clicked member and keeps 2
                                    // as a rebuilt group. A group of 2 falls through below and is
                                    // deleted entirely, because one container cannot form a group.
                                    if (existingContainer.Count > 2)
                                    {
                                        SceneControlExtension.HitElementOutline.Children.Clear();
                                        // The old mapping is removed before the list changes and a
                                        // new one is created from the shortened list, so the
                                        // mapping never refers to the removed container.
                                        SceneControlExtension.RemoveTextureMappingGroup(existingContainer);
                                        existingContainer.Remove(hitContainer);
                                        SceneControlExtension.CreateTextureMappingGroup(existingContainer);
                                        UpdateAllTexture();
                                        // The clicked container may be the selected one itself, so
                                        // selection moves to the first remaining member.
                                        comboBoxSceneElements.SelectedItem = existingContainer.First().Name;
                                        foreach (var container in existingContainer)
                                        {
                                            foreach (var polygon in container.Polygons)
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
                                        ProcessInfoMessageOnFooterPanel(ml.ml_string(292, "Element removed from texture group"));
                                        return;
                                    }

                                    // The whole group is torn down: outlines and mapping are
                                    // cleared, the dictionary entry is dropped, and both combo
                                    // boxes are reset so no stale name stays selected.
                                    SceneControlExtension.HitElementOutline.Children.Clear();
                                    SceneControlExtension.RemoveTextureMappingGroup(existingContainer);
                                    TextureGroups.Remove(textureGroup);
                                    UpdateAllTexture();
                                    comboBoxSceneElements.SelectedIndex = -1;
                                    comboBoxItemTextureGroups.SelectedIndex = -1;
                                    comboBoxItemTextureGroups.Items.Remove(textureGroup);
                                    ProcessInfoMessageOnFooterPanel(ml.ml_string(293, "Texture group has been deleted"));
                                }
                            }
                        }
                        else if (hitTest is SphereExtension)
                        {
                            ProcessInfoMessageOnFooterPanel(ml.ml_string(551, "Sphere cannot be added to the texture group"));
                            return;
                        }
                    }
                    else
                    {
                        var hitTest = SceneControlExtension.DoHitTestWithRayTracer(e.X, e.Y);
                        if (hitTest is PolygonExtension)
                        {
                            var hitContainer = GetContainerForPolygonExtension(hitTest as PolygonExtension);
                            if (hitContainer == null)
                            {
                                ProcessInfoMessageOnFooterPanel(ml.ml_string(601, "Single polygon cannot be used to create a new texture group "));
                                return;
                            }

                            // Clicking the selected container itself does not form a group.
                            if (currentSelectedContainer.Name == hitContainer.Name)
                            {
                                return;
                            }

                            // A container can belong to only one group, so a hit container already
                            // in another group is rejected.
                            if (GetTextureGroupNameByContainer(hitContainer) != string.Empty)
                            {
                                ProcessInfoMessageOnFooterPanel(ml.ml_string(291, "Element already part of another texture group"));
                                return;
                            }

                            var textureGroup = new List<PolygonContainer> { currentSelectedContainer, hitContainer };
                            var textureGroupPrefix = ml.ml_string(294, "MyTextureGroup");
                            // The name starts as the localized prefix plus the current group count
                            // and is bumped until unused. Example: with groups "...0" and "...2",
                            // Count is 2, so "...2" is taken and "...3" is chosen.
                            var textureGroupIndex = TextureGroups.Count;
                            var textureGroupName = textureGroupPrefix + textureGroupIndex;
                            while (TextureGroups.ContainsKey(textureGroupName))
                            {
                                textureGroupIndex++;
                                textureGroupName = textureGroupPrefix + textureGroupIndex;
                            }
                            TextureGroups.Add(textureGroupName, textureGroup);

                            // The mapping is created before the UV refresh, and
                            // UpdateTextureGroups refreshes every group, not just the new one.
                            SceneControlExtension.CreateTextureMappingGroup(textureGroup);
                            UpdateTextureGroups();

                            SceneControlExtension.HitElementOutline.Children.Clear();
                            foreach (var container in textureGroup)
                            {
                                foreach (var polygon in container.Polygons)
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

                            comboBoxSceneElements.SelectedItem = currentSelectedContainer.Name;
                            // The new name is added to the group combo box and selected, so later
                            // UpdateTexture calls resolve this group through
                            // comboBoxItemTextureGroups.Text.
                            comboBoxItemTextureGroups.Items.Add(textureGroupName);
                            comboBoxItemTextureGroups.SelectedItem = textureGroupName;
                            ProcessInfoMessageOnFooterPanel(ml.ml_string(295, "New texture group created"));
                        }
                        else if (hitTest is SphereExtension)
                        {
                            ProcessInfoMessageOnFooterPanel(ml.ml_string(552, "Sphere cannot be used to create a new texture group "));
                        }
                    }
                }
            }
        }

        /// <summary>
        /// With updateEverywhere false, only the element named by
        /// comboBoxSceneElements.SelectedItem is updated, at visibility 100. With it true, every
        /// polygon container, polygon and sphere is updated with the given visibility. Because of
        /// short-circuit evaluation, SelectedItem is read only when updateEverywhere is false.
        /// Afterwards the alpha channel of the last handled element is copied to same-kind elements
        /// with the same texture path.
        /// </summary>
        private void UpdateTexture(bool updateAlphaChannel, bool updateEverywhere = false, int visibility = 100)
        {
            var scene = SceneControlExtension.SceneControl.Scene;
            // The traversal is copied to a list before the loop.
            var childNodes = scene.SceneContainer.Traverse().ToList();

            SceneElement item = null;
            foreach (var child in childNodes)
            {
                if (updateEverywhere || child.Name == comboBoxSceneElements.SelectedItem.ToString())
                {
                    if (child is PolygonContainer containerChild)
                    {
                        // Empty containers are skipped because the code below reads
                        // Polygons.Last().
                        if (containerChild.Polygons.Count <= 0)
                        {
                            continue;
                        }

                        item = containerChild;

                        var lastPolygon = containerChild.Polygons.Last();
                        // A selected container in a texture group updates the whole group named in
                        // comboBoxItemTextureGroups instead of itself alone. The item is already
                        // set, so alpha propagation below still runs.
                        if (updateEverywhere == false && lastPolygon.MaterialExt.IsMemberOfTextureGroup)
                        {
                            TextureGroups.TryGetValue(comboBoxItemTextureGroups.Text, out var result);
                            UpdateTextureGroup(result, updateAlphaChannel);
                            break;
                        }

                        // Only this branch keeps going through the scene; the selected element
                        // alone ends the loop once it is handled.
                        if (updateEverywhere)
                        {
                            // This calls the overload that takes a SceneElement, which does the
                            // per-element work.
                            UpdateTexture(updateAlphaChannel, child, visibility);
                            continue;
                        }

                        UpdateTexture(updateAlphaChannel, child, 100);
                        break;
                    }

                    if (child is PolygonExtension polygonChild)
                    {
                        item = polygonChild;

                        if (updateEverywhere)
                        {
                            UpdateTexture(updateAlphaChannel, child, visibility);
                            continue;
                        }

                        UpdateTexture(updateAlphaChannel, child, 100);
                        break;
                    }

                    if (child is SphereExtension sphereChild)
                    {
                        item = sphereChild;

                        if (updateEverywhere)
                        {
                            UpdateTexture(updateAlphaChannel, child, visibility);
                            continue;
                        }

                        UpdateTexture(updateAlphaChannel, child, 100);
                        break;
                    }
                }
            }

            // Nothing matched, for example when the selected name is not in the scene, so there is
            // no alpha value to propagate.
            if (item == null)
            {
                return;
            }

            // When updateEverywhere is true, item is the last matching element in traversal order,
            // and its alpha value wins.
            if (item is PolygonContainer)
            {
                foreach (PolygonContainer container in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>())
                {
                    var lastPolygon = container.Polygons.Last();
                    // Containers are matched by their last polygon's texture path and alpha value,
                    // the same polygon that holds the group-membership flag.
                    if (lastPolygon.MaterialExt.TexturePath == (item as PolygonContainer).Polygons.Last().MaterialExt.TexturePath)
                    {
                        lastPolygon.MaterialExt.AlphaChannelValue = (item as PolygonContainer).Polygons.Last().MaterialExt.AlphaChannelValue;
                    }
                }
            }

            if (item is PolygonExtension)
            {
                var polygon = item as PolygonExtension;
                foreach (var container in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonExtension>())
                {
                    if (container.MaterialExt.TexturePath == polygon.MaterialExt.TexturePath)
                    {
                        container.MaterialExt.AlphaChannelValue = polygon.MaterialExt.AlphaChannelValue;
                    }
                }
            }

            if (item is SphereExtension)
            {
                var sphere = item as SphereExtension;
                foreach (var container in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<SphereExtension>())
                {
                    if (container.MaterialExt.TexturePath == sphere.MaterialExt.TexturePath)
                    {
                        container.MaterialExt.AlphaChannelValue = sphere.MaterialExt.AlphaChannelValue;
                    }
                }
            }
        }

        /// <summary>
        /// For every container in every group, it updates UVs on the last and first polygons and
        /// then unfreezes the container in the control's OpenGL context. A container with one
        /// polygon gets that polygon updated twice.
        /// </summary>
        private void UpdateTextureGroups()
        {
            foreach (var tex in TextureGroups)
            {
                foreach (var container in tex.Value)
                {
                    container.Polygons.Last().UpdateUVs();
                    container.Polygons.First().UpdateUVs();
                    container.Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                }
            }
        }

        /// <summary>
        /// Recomputes UVs for every container, polygon and sphere in the scene.
        /// </summary>
        private void UpdateAllTexture()
        {
            var scene = SceneControlExtension.SceneControl.Scene;
            var container = scene.SceneContainer.Traverse<SceneElement>();

            foreach (var c in container)
            {
                if (c is PolygonContainer polygonContainer)
                {
                    // Containers refresh only their last and first polygons before unfreezing, as
                    // in UpdateTextureGroups.
                    polygonContainer.Polygons.Last().UpdateUVs();
                    polygonContainer.Polygons.First().UpdateUVs();
                    polygonContainer.Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                }
                else if (c is PolygonExtension polygon)
                {
                    polygon.UpdateUVs();
                    polygon.Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                }
                else if (c is SphereExtension sphere)
                {
                    // A sphere is destroyed in the OpenGL context before its UVs change and is
                    // created again afterwards, so it is rebuilt in the context with the new UVs.
                    sphere.DestroyInContext(SceneControlExtension.SceneControl.OpenGL);
                    sphere.UpdateUVs();
                    sphere.CreateInContext(SceneControlExtension.SceneControl.OpenGL);
                }
            }
        }

        /// <summary>
        /// Passing null, which TryGetValue yields for an unknown group name, does nothing.
        /// Otherwise each member container is updated at visibility 100.
        /// </summary>
        private void UpdateTextureGroup(List<PolygonContainer> container, bool updateAlphaChannel)
        {
            if (container == null)
            {
                return;
            }

            foreach (var c in container)
            {
                UpdateTexture(updateAlphaChannel, c, 100);
            }
        }
    }
}
