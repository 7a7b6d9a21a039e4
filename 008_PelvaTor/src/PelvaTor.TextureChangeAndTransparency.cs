/*
 * Retextures a selected scene element, makes a texture's background transparent, and writes an
 * application status string to the registry. ChangeTexture accepts a polygon container, a single
 * polygon or a sphere. It copies that element's material (texture object, image, path and image
 * size) down to its polygons and triangles. When the change-everywhere check box is ticked, it
 * also copies the material onto every container, polygon and sphere in the scene whose texture
 * path still equals the old one. The background-removal button and the accuracy slider set the
 * alpha-related material fields, clear the check box and then call ChangeTexture, so only the
 * selected element is reworked. Containers and polygons are refreshed with Unfreeze in the scene's
 * OpenGL context, while spheres are destroyed and created again in it.
 */
using CoreExtension;
using CoreExtension.AssetsExtension;
using CoreExtension.ParserExtension;
using CoreExtension.PrimitivesExtension;
using DevComponents.DotNetBar;
using DevComponents.DotNetBar.Controls;
using DevComponents.DotNetBar.Rendering;
using DevComponents.DotNetBar.SuperGrid;
using Newtonsoft.Json;
using NLog;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Core;
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.Linq;
using System.Management;
using System.Runtime.Remoting.Channels;
using System.Windows;
using System.Windows.Forms;

namespace PelvaTor
{
    public partial class PelvaTor : Form
    {
        #region Texture change feature
        /// <summary>
        /// The element's own material is the source of every copy: for a container it is the last
        /// polygon's material, and for a polygon or sphere it is its own. oldTextureName is only
        /// read to find other elements when change-everywhere is ticked. An element of any other
        /// type matches none of the three branches, and nothing changes.
        /// </summary>
        private void ChangeTexture(SharpGL.SceneGraph.Core.SceneElement element, string oldTextureName, bool transparentEdges)
        {
            if (element is PolygonContainer polygonContainer)
            {
                // The last polygon stands for the whole container. Its material is copied outward
                // and decides whether the group path is taken. Polygons.Last() throws on a
                // container with no polygons.
                var lastPolygonOfContainer = polygonContainer.Polygons.Last();

                // mat is built only when transparentEdges is set, and it is read only under that
                // same flag. It is therefore never dereferenced while it is still null.
                MaterialExtension mat = null;
                if (transparentEdges)
                {
                    // The default texture file is created before the material naming default.jpg
                    // is handed to UpdateTextureInAssetsDictionary. That material is fully
                    // transparent (alpha 0) and flagged as having varying alpha values.
                    SceneControlExtension.CreateDefaultTextureFile();
                    mat = new MaterialExtension()
                    {
                        Texture = new SharpGL.SceneGraph.Assets.Texture(),
                        TexturePath = "default.jpg",
                        HasVaryingAlphaChannelValues = true,
                        AlphaChannelValue = 0
                    };
                    SceneControlExtension.UpdateTextureInAssetsDictionary(mat);
                }

                // Texture-group members are updated as a set. Every container listed under the
                // group's name gets the same five texture fields. Visibility and alpha are not
                // touched on this path, and transparentEdges has no effect on it.
                if (lastPolygonOfContainer.MaterialExt.IsMemberOfTextureGroup)
                {
                    var textureGroupName = GetTextureGroupNameByContainer(polygonContainer);
                    // TryGetValue leaves containers null when the group name is not a key. The
                    // method then returns without changing or unfreezing any element.
                    TextureGroups.TryGetValue(textureGroupName, out List<PolygonContainer> containers);
                    if (containers == null) return;

                    // With change-everywhere off, the source material gets a new Texture object
                    // before it is passed to the assets dictionary, and the loop below hands that
                    // object to every group member. With the box ticked, the existing object is
                    // kept and passed on as it is.
                    if (checkBoxChangeEverywhere.Checked == false) lastPolygonOfContainer.MaterialExt.Texture = new SharpGL.SceneGraph.Assets.Texture();
                    SceneControlExtension.UpdateTextureInAssetsDictionary(lastPolygonOfContainer.MaterialExt);
                    // Each container is unfrozen with the scene's OpenGL context only after all of
                    // its polygons and triangles have been updated.
                    foreach (var cont in containers)
                    {
                        foreach (var pol in cont.Polygons)
                        {
                            pol.MaterialExt.Texture = lastPolygonOfContainer.MaterialExt.Texture;
                            pol.MaterialExt.Image = lastPolygonOfContainer.MaterialExt.Image;
                            pol.MaterialExt.TexturePath = lastPolygonOfContainer.MaterialExt.TexturePath;
                            pol.MaterialExt.ImageHeight = lastPolygonOfContainer.MaterialExt.ImageHeight;
                            pol.MaterialExt.ImageWidth = lastPolygonOfContainer.MaterialExt.ImageWidth;
                            // Triangles carry their own MaterialExt, separate from their
                            // polygon's, so each one is assigned as well.
                            foreach (var tri in pol.Triangles)
                            {
                                tri.MaterialExt.Texture = lastPolygonOfContainer.MaterialExt.Texture;
                                tri.MaterialExt.Image = lastPolygonOfContainer.MaterialExt.Image;
                                tri.MaterialExt.TexturePath = lastPolygonOfContainer.MaterialExt.TexturePath;
                                tri.MaterialExt.ImageHeight = lastPolygonOfContainer.MaterialExt.ImageHeight;
                                tri.MaterialExt.ImageWidth = lastPolygonOfContainer.MaterialExt.ImageWidth;
                            }
                        }
                        cont.Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                    }
                }
                else
                {
                    // This is the same new-Texture step as on the group path. Here only the
                    // selected container's polygons and triangles receive the result, unless
                    // change-everywhere is ticked.
                    if (checkBoxChangeEverywhere.Checked == false && lastPolygonOfContainer.MaterialExt != null) lastPolygonOfContainer.MaterialExt.Texture = new SharpGL.SceneGraph.Assets.Texture();
                    SceneControlExtension.UpdateTextureInAssetsDictionary(lastPolygonOfContainer.MaterialExt);
                    // Each polygon takes the last polygon's Visibility and texture fields. The
                    // last polygon is visited last, so every earlier polygon copies its values
                    // before the bottom-face rule could change them.
                    foreach (var pol in polygonContainer.Polygons)
                    {
                        if (lastPolygonOfContainer.MaterialExt != null)
                        {
                            if (transparentEdges)
                            {
                                // With transparentEdges, a polygon aligned to the container bottom
                                // is hidden instead: alpha 0, Visibility false and the default
                                // material's texture fields. For example, in a container of six
                                // polygons with one ContainerBottom face, five faces end up with
                                // the source texture and one hidden face points at default.jpg.
                                if (pol.FaceAlignment == FaceAlignment.ContainerBottom)
                                {
                                    pol.MaterialExt.AlphaChannelValue = 0;
                                    pol.MaterialExt.Visibility = false;
                                    pol.MaterialExt.Texture = mat.Texture;
                                    pol.MaterialExt.Image = mat.Image;
                                    pol.MaterialExt.TexturePath = mat.TexturePath;
                                    pol.MaterialExt.ImageHeight = mat.ImageHeight;
                                    pol.MaterialExt.ImageWidth = mat.ImageWidth;
                                }
                                else
                                {
                                    pol.MaterialExt.Visibility = lastPolygonOfContainer.MaterialExt.Visibility;
                                    pol.MaterialExt.Texture = lastPolygonOfContainer.MaterialExt.Texture;
                                    pol.MaterialExt.Image = lastPolygonOfContainer.MaterialExt.Image;
                                    pol.MaterialExt.TexturePath = lastPolygonOfContainer.MaterialExt.TexturePath;
                                    pol.MaterialExt.ImageHeight = lastPolygonOfContainer.MaterialExt.ImageHeight;
                                    pol.MaterialExt.ImageWidth = lastPolygonOfContainer.MaterialExt.ImageWidth;
                                }
                            }
                            else
                            {
                                pol.MaterialExt.Visibility = lastPolygonOfContainer.MaterialExt.Visibility;
                                pol.MaterialExt.Texture = lastPolygonOfContainer.MaterialExt.Texture;
                                pol.MaterialExt.Image = lastPolygonOfContainer.MaterialExt.Image;
                                pol.MaterialExt.TexturePath = lastPolygonOfContainer.MaterialExt.TexturePath;
                                pol.MaterialExt.ImageHeight = lastPolygonOfContainer.MaterialExt.ImageHeight;
                                pol.MaterialExt.ImageWidth = lastPolygonOfContainer.MaterialExt.ImageWidth;
                            }

                            foreach (var tri in pol.Triangles)
                            {
                                // Triangles follow their polygon's alignment rather than any
                                // alignment of their own, so all triangles of a bottom face are
                                // hidden together with it.
                                if (transparentEdges)
                                {
                                    if (pol.FaceAlignment == FaceAlignment.ContainerBottom)
                                    {
                                        tri.MaterialExt.AlphaChannelValue = 0;
                                        tri.MaterialExt.Visibility = false;
                                        tri.MaterialExt.Texture = mat.Texture;
                                        tri.MaterialExt.Image = mat.Image;
                                        tri.MaterialExt.TexturePath = mat.TexturePath;
                                        tri.MaterialExt.ImageHeight = mat.ImageHeight;
                                        tri.MaterialExt.ImageWidth = mat.ImageWidth;
                                    }
                                    else
                                    {
                                        tri.MaterialExt.Visibility = lastPolygonOfContainer.MaterialExt.Visibility;
                                        tri.MaterialExt.Texture = lastPolygonOfContainer.MaterialExt.Texture;
                                        tri.MaterialExt.Image = lastPolygonOfContainer.MaterialExt.Image;
                                        tri.MaterialExt.TexturePath = lastPolygonOfContainer.MaterialExt.TexturePath;
                                        tri.MaterialExt.ImageHeight = lastPolygonOfContainer.MaterialExt.ImageHeight;
                                        tri.MaterialExt.ImageWidth = lastPolygonOfContainer.MaterialExt.ImageWidth;
                                    }
                                }
                                else
                                {
                                    tri.MaterialExt.Visibility = lastPolygonOfContainer.MaterialExt.Visibility;
                                    tri.MaterialExt.Texture = lastPolygonOfContainer.MaterialExt.Texture;
                                    tri.MaterialExt.Image = lastPolygonOfContainer.MaterialExt.Image;
                                    tri.MaterialExt.TexturePath = lastPolygonOfContainer.MaterialExt.TexturePath;
                                    tri.MaterialExt.ImageHeight = lastPolygonOfContainer.MaterialExt.ImageHeight;
                                    tri.MaterialExt.ImageWidth = lastPolygonOfContainer.MaterialExt.ImageWidth;
                                }
                            }
                        }
                    }

                    // Change-everywhere walks the whole scene three times. Containers are matched
                    // by their last polygon's texture path, while standalone polygons and spheres
                    // are matched by their own. string.Equals compares ordinally and
                    // case-sensitively, so "A.jpg" does not match "a.jpg". Visibility and alpha
                    // are not copied to matched elements.
                    if (checkBoxChangeEverywhere.Checked)
                    {
                        foreach (var container in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>())
                        {
                            if (container.Polygons.Last().MaterialExt.TexturePath.Equals(oldTextureName))
                            {
                                foreach (var pol in container.Polygons)
                                {
                                    if (lastPolygonOfContainer.MaterialExt != null)
                                    {
                                        pol.MaterialExt.Texture = lastPolygonOfContainer.MaterialExt.Texture;
                                        pol.MaterialExt.Image = lastPolygonOfContainer.MaterialExt.Image;
                                        pol.MaterialExt.TexturePath = lastPolygonOfContainer.MaterialExt.TexturePath;
                                        pol.MaterialExt.ImageHeight = lastPolygonOfContainer.MaterialExt.ImageHeight;
                                        pol.MaterialExt.ImageWidth = lastPolygonOfContainer.MaterialExt.ImageWidth;
                                        foreach (var tri in pol.Triangles)
                                        {
                                            tri.MaterialExt.Texture = lastPolygonOfContainer.MaterialExt.Texture;
                                            tri.MaterialExt.Image = lastPolygonOfContainer.MaterialExt.Image;
                                            tri.MaterialExt.TexturePath = lastPolygonOfContainer.MaterialExt.TexturePath;
                                            tri.MaterialExt.ImageHeight = lastPolygonOfContainer.MaterialExt.ImageHeight;
                                            tri.MaterialExt.ImageWidth = lastPolygonOfContainer.MaterialExt.ImageWidth;
                                        }
                                    }
                                }
                                container.Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                            }
                        }

                        // Standalone polygons whose path equals the old name get the five texture
                        // fields and are unfrozen one by one.
                        foreach (var polygon in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonExtension>())
                        {
                            if (polygon.MaterialExt.TexturePath.Equals(oldTextureName))
                            {
                                if (lastPolygonOfContainer.MaterialExt != null)
                                {
                                    polygon.MaterialExt.Texture = lastPolygonOfContainer.MaterialExt.Texture;
                                    polygon.MaterialExt.Image = lastPolygonOfContainer.MaterialExt.Image;
                                    polygon.MaterialExt.TexturePath = lastPolygonOfContainer.MaterialExt.TexturePath;
                                    polygon.MaterialExt.ImageHeight = lastPolygonOfContainer.MaterialExt.ImageHeight;
                                    polygon.MaterialExt.ImageWidth = lastPolygonOfContainer.MaterialExt.ImageWidth;
                                }
                                polygon.Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                            }
                        }

                        // Matched spheres are destroyed in the OpenGL context before their
                        // material changes and created again afterwards, rather than unfrozen like
                        // polygons.
                        foreach (var sphere in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<SphereExtension>())
                        {
                            if (sphere.MaterialExt.TexturePath.Equals(oldTextureName))
                            {
                                sphere.DestroyInContext(SceneControlExtension.SceneControl.OpenGL);
                                if (lastPolygonOfContainer.MaterialExt != null)
                                {
                                    sphere.MaterialExt.Texture = lastPolygonOfContainer.MaterialExt.Texture;
                                    sphere.MaterialExt.Image = lastPolygonOfContainer.MaterialExt.Image;
                                    sphere.MaterialExt.TexturePath = lastPolygonOfContainer.MaterialExt.TexturePath;
                                    sphere.MaterialExt.ImageHeight = lastPolygonOfContainer.MaterialExt.ImageHeight;
                                    sphere.MaterialExt.ImageWidth = lastPolygonOfContainer.MaterialExt.ImageWidth;
                                }
                                sphere.CreateInContext(SceneControlExtension.SceneControl.OpenGL);
                            }
                        }
                    }
                    // On the non-group path the selected container is unfrozen last, after any
                    // scene-wide updates. On the group path it is refreshed inside the loop only
                    // if it appears in its group's list.
                    polygonContainer.Unfreeze(SceneControlExtension.SceneControl.OpenGL);

                }
            }
            else if (element is PolygonExtension polygon)
            {
                // This is built the same way as the container's default material and is read only
                // under transparentEdges.
                MaterialExtension mat = null;
                if (transparentEdges)
                {
                    SceneControlExtension.CreateDefaultTextureFile();
                    mat = new MaterialExtension()
                    {
                        Texture = new SharpGL.SceneGraph.Assets.Texture(),
                        TexturePath = "default.jpg",
                        HasVaryingAlphaChannelValues = true,
                        AlphaChannelValue = 0
                    };
                    SceneControlExtension.UpdateTextureInAssetsDictionary(mat);
                }

                // A single polygon is processed only when it is not in a texture group. A group
                // member falls through this branch, and nothing, Unfreeze included, happens to it.
                if (polygon.MaterialExt.IsMemberOfTextureGroup == false)
                {
                    // As for containers, the polygon's material gets a new Texture object before
                    // the assets update only when change-everywhere is off.
                    if (checkBoxChangeEverywhere.Checked == false && polygon.MaterialExt != null) polygon.MaterialExt.Texture = new SharpGL.SceneGraph.Assets.Texture();
                    SceneControlExtension.UpdateTextureInAssetsDictionary(polygon.MaterialExt);

                    if (polygon.MaterialExt != null)
                    {
                        // Only with transparentEdges and a ContainerBottom alignment is the
                        // polygon hidden and pointed at the default material. In every other case
                        // each field of its material is assigned its own current value, so it
                        // keeps what it had.
                        if (transparentEdges)
                        {
                            if (polygon.FaceAlignment == FaceAlignment.ContainerBottom)
                            {
                                polygon.MaterialExt.AlphaChannelValue = 0;
                                polygon.MaterialExt.Visibility = false;
                                polygon.MaterialExt.Texture = mat.Texture;
                                polygon.MaterialExt.Image = mat.Image;
                                polygon.MaterialExt.TexturePath = mat.TexturePath;
                                polygon.MaterialExt.ImageHeight = mat.ImageHeight;
                                polygon.MaterialExt.ImageWidth = mat.ImageWidth;
                            }
                            else
                            {
                                polygon.MaterialExt.Visibility = polygon.MaterialExt.Visibility;
                                polygon.MaterialExt.Texture = polygon.MaterialExt.Texture;
                                polygon.MaterialExt.Image = polygon.MaterialExt.Image;
                                polygon.MaterialExt.TexturePath = polygon.MaterialExt.TexturePath;
                                polygon.MaterialExt.ImageHeight = polygon.MaterialExt.ImageHeight;
                                polygon.MaterialExt.ImageWidth = polygon.MaterialExt.ImageWidth;
                            }
                        }
                        else
                        {
                            polygon.MaterialExt.Visibility = polygon.MaterialExt.Visibility;
                            polygon.MaterialExt.Texture = polygon.MaterialExt.Texture;
                            polygon.MaterialExt.Image = polygon.MaterialExt.Image;
                            polygon.MaterialExt.TexturePath = polygon.MaterialExt.TexturePath;
                            polygon.MaterialExt.ImageHeight = polygon.MaterialExt.ImageHeight;
                            polygon.MaterialExt.ImageWidth = polygon.MaterialExt.ImageWidth;
                        }

                        // Triangles get either the default fields, when their polygon is a hidden
                        // bottom face, or the polygon's current values, Visibility included.
                        foreach (var tri in polygon.Triangles)
                        {
                            if (transparentEdges)
                            {
                                if (polygon.FaceAlignment == FaceAlignment.ContainerBottom)
                                {
                                    tri.MaterialExt.AlphaChannelValue = 0;
                                    tri.MaterialExt.Visibility = false;
                                    tri.MaterialExt.Texture = mat.Texture;
                                    tri.MaterialExt.Image = mat.Image;
                                    tri.MaterialExt.TexturePath = mat.TexturePath;
                                    tri.MaterialExt.ImageHeight = mat.ImageHeight;
                                    tri.MaterialExt.ImageWidth = mat.ImageWidth;
                                }
                                else
                                {
                                    tri.MaterialExt.Visibility = polygon.MaterialExt.Visibility;
                                    tri.MaterialExt.Texture = polygon.MaterialExt.Texture;
                                    tri.MaterialExt.Image = polygon.MaterialExt.Image;
                                    tri.MaterialExt.TexturePath = polygon.MaterialExt.TexturePath;
                                    tri.MaterialExt.ImageHeight = polygon.MaterialExt.ImageHeight;
                                    tri.MaterialExt.ImageWidth = polygon.MaterialExt.ImageWidth;
                                }
                            }
                            else
                            {
                                tri.MaterialExt.Visibility = polygon.MaterialExt.Visibility;
                                tri.MaterialExt.Texture = polygon.MaterialExt.Texture;
                                tri.MaterialExt.Image = polygon.MaterialExt.Image;
                                tri.MaterialExt.TexturePath = polygon.MaterialExt.TexturePath;
                                tri.MaterialExt.ImageHeight = polygon.MaterialExt.ImageHeight;
                                tri.MaterialExt.ImageWidth = polygon.MaterialExt.ImageWidth;
                            }
                        }
                    }

                    // This is scene-wide propagation with the same matching as on the container
                    // path, but the source is the single polygon's material.
                    if (checkBoxChangeEverywhere.Checked)
                    {
                        foreach (var container in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>())
                        {
                            if (container.Polygons.Last().MaterialExt.TexturePath.Equals(oldTextureName))
                            {
                                foreach (var pol in container.Polygons)
                                {
                                    if (pol.MaterialExt != null)
                                    {
                                        pol.MaterialExt.Texture = polygon.MaterialExt.Texture;
                                        pol.MaterialExt.Image = polygon.MaterialExt.Image;
                                        pol.MaterialExt.TexturePath = polygon.MaterialExt.TexturePath;
                                        pol.MaterialExt.ImageHeight = polygon.MaterialExt.ImageHeight;
                                        pol.MaterialExt.ImageWidth = polygon.MaterialExt.ImageWidth;
                                        // These triangles copy from their own polygon, whose
                                        // fields were set from the source just above, so they end
                                        // with the same values.
                                        foreach (var tri in pol.Triangles)
                                        {
                                            tri.MaterialExt.Texture = pol.MaterialExt.Texture;
                                            tri.MaterialExt.Image = pol.MaterialExt.Image;
                                            tri.MaterialExt.TexturePath = pol.MaterialExt.TexturePath;
                                            tri.MaterialExt.ImageHeight = pol.MaterialExt.ImageHeight;
                                            tri.MaterialExt.ImageWidth = pol.MaterialExt.ImageWidth;
                                        }
                                    }
                                }
                                container.Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                            }
                        }

                        // Standalone polygons are matched on their own texture path and unfrozen
                        // after the copy.
                        foreach (var singlePolygon in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonExtension>())
                        {
                            if(singlePolygon.MaterialExt.TexturePath.Equals(oldTextureName))
                            {
                                if (polygon.MaterialExt != null)
                                {
                                    singlePolygon.MaterialExt.Texture = polygon.MaterialExt.Texture;
                                    singlePolygon.MaterialExt.Image = polygon.MaterialExt.Image;
                                    singlePolygon.MaterialExt.TexturePath = polygon.MaterialExt.TexturePath;
                                    singlePolygon.MaterialExt.ImageHeight = polygon.MaterialExt.ImageHeight;
                                    singlePolygon.MaterialExt.ImageWidth = polygon.MaterialExt.ImageWidth;
                                }
                                singlePolygon.Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                            }
                        }

                        // Spheres with the old path are rebuilt around the copied fields.
                        foreach (var sphere in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<SphereExtension>())
                        {
                            if (sphere.MaterialExt.TexturePath.Equals(oldTextureName))
                            {
                                sphere.DestroyInContext(SceneControlExtension.SceneControl.OpenGL);
                                if (polygon.MaterialExt != null)
                                {
                                    sphere.MaterialExt.Texture = polygon.MaterialExt.Texture;
                                    sphere.MaterialExt.Image = polygon.MaterialExt.Image;
                                    sphere.MaterialExt.TexturePath = polygon.MaterialExt.TexturePath;
                                    sphere.MaterialExt.ImageHeight = polygon.MaterialExt.ImageHeight;
                                    sphere.MaterialExt.ImageWidth = polygon.MaterialExt.ImageWidth;
                                }
                                sphere.CreateInContext(SceneControlExtension.SceneControl.OpenGL);
                            }
                        }
                    }
                    polygon.Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                }
            }
            else if (element is SphereExtension sphere)
            {
                // The selected sphere is destroyed in the OpenGL context first. It is created
                // again only after its material has been reassigned and passed to the assets
                // dictionary.
                sphere.DestroyInContext(SceneControlExtension.SceneControl.OpenGL);
                if (checkBoxChangeEverywhere.Checked == false)
                {
                    // With change-everywhere off, the sphere is given a clone of its material
                    // before the new Texture is set. The assignments therefore go to an object
                    // that no other element holds. If Clone does not return a MaterialExtension,
                    // the as-cast yields null and the Texture step is skipped.
                    sphere.MaterialExt = sphere.MaterialExt.Clone() as MaterialExtension;
                    if (sphere.MaterialExt != null)
                        sphere.MaterialExt.Texture = new SharpGL.SceneGraph.Assets.Texture();
                }
                SceneControlExtension.UpdateTextureInAssetsDictionary(sphere.MaterialExt);
                sphere.CreateInContext(SceneControlExtension.SceneControl.OpenGL);

                // Propagation copies the five texture fields from the sphere's material. The
                // selected sphere is matched again in the last loop only if its path still equals
                // oldTextureName.
                if (checkBoxChangeEverywhere.Checked)
                {
                    foreach (var container in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonContainer>())
                    {
                        if (container.Polygons.Last().MaterialExt.TexturePath.Equals(oldTextureName))
                        {
                            foreach (var pol in container.Polygons)
                            {
                                if (sphere.MaterialExt != null)
                                {
                                    pol.MaterialExt.Texture = sphere.MaterialExt.Texture;
                                    pol.MaterialExt.Image = sphere.MaterialExt.Image;
                                    pol.MaterialExt.TexturePath = sphere.MaterialExt.TexturePath;
                                    pol.MaterialExt.ImageHeight = sphere.MaterialExt.ImageHeight;
                                    pol.MaterialExt.ImageWidth = sphere.MaterialExt.ImageWidth;
                                    foreach (var tri in pol.Triangles)
                                    {
                                        tri.MaterialExt.Texture = sphere.MaterialExt.Texture;
                                        tri.MaterialExt.Image = sphere.MaterialExt.Image;
                                        tri.MaterialExt.TexturePath = sphere.MaterialExt.TexturePath;
                                        tri.MaterialExt.ImageHeight = sphere.MaterialExt.ImageHeight;
                                        tri.MaterialExt.ImageWidth = sphere.MaterialExt.ImageWidth;
                                    }
                                }
                            }
                            container.Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                        }
                    }

                    foreach (var singlePolygon in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<PolygonExtension>())
                    {
                        if (singlePolygon.MaterialExt.TexturePath.Equals(oldTextureName))
                        {
                            if (sphere.MaterialExt != null)
                            {
                                singlePolygon.MaterialExt.Texture = sphere.MaterialExt.Texture;
                                singlePolygon.MaterialExt.Image = sphere.MaterialExt.Image;
                                singlePolygon.MaterialExt.TexturePath = sphere.MaterialExt.TexturePath;
                                singlePolygon.MaterialExt.ImageHeight = sphere.MaterialExt.ImageHeight;
                                singlePolygon.MaterialExt.ImageWidth = sphere.MaterialExt.ImageWidth;
                            }
                            singlePolygon.Unfreeze(SceneControlExtension.SceneControl.OpenGL);
                        }
                    }

                    foreach (var singleSphere in SceneControlExtension.SceneControl.Scene.SceneContainer.Traverse<SphereExtension>())
                    {
                        if (singleSphere.MaterialExt.TexturePath.Equals(oldTextureName))
                        {
                            singleSphere.DestroyInContext(SceneControlExtension.SceneControl.OpenGL);
                            if (sphere.MaterialExt != null)
                            {
                                singleSphere.MaterialExt.Texture = sphere.MaterialExt.Texture;
                                singleSphere.MaterialExt.Image = sphere.MaterialExt.Image;
                                singleSphere.MaterialExt.TexturePath = sphere.MaterialExt.TexturePath;
                                singleSphere.MaterialExt.ImageHeight = sphere.MaterialExt.ImageHeight;
                                singleSphere.MaterialExt.ImageWidth = sphere.MaterialExt.ImageWidth;
                            }
                            singleSphere.CreateInContext(SceneControlExtension.SceneControl.OpenGL);
                        }
                    }
                }
            }
        }
        #endregion
        #region Texture transparancy feature
        /// <summary>
        /// This fires while the slider moves and only refreshes the label with e.NewValue. It does
        /// not run the background removal.
        /// </summary>
        private void sliderItemTextureBackgroundRemoveAccuracy_ValueChanging(object sender, DevComponents.DotNetBar.CancelIntValueEventArgs e)
        {
            labelItemSliderRemoveBackground.Text = MultiLang.ml.ml_string(510, "Accuracy  |  ") + e.NewValue;
        }

        private void sliderItemTextureBackgroundRemoveAccuracy_ValueChanged(object sender, EventArgs e)
        {
            labelItemSliderRemoveBackground.Text = MultiLang.ml.ml_string(510, "Accuracy  |  ") + sliderItemTextureBackgroundRemoveAccuracy.Value;
            // Each committed slider value runs the removal again with the new accuracy; a value
            // shown for a newly chosen element does not.
            if (_comboBoxSelectedIndexHasChanged) return;
            // sender and e are the slider's, passed straight through. The click handler reads
            // neither of them.
            buttonItemRemoveTextureBackground_Click(sender, e);
        }

        /// <summary>
        /// Removal gives the selected element's material a new Texture, flags it as having varying
        /// alpha values, and sets TransparentBackgroundRemovalValueRange from the accuracy slider.
        /// ChangeTexture then copies these settings onto the parts. Only containers are passed
        /// transparentEdges true, so only their bottom faces are hidden.
        /// </summary>
        private void buttonItemRemoveTextureBackground_Click(object sender, EventArgs e)
        {
            // With nothing selected, only a footer message is shown and no material changes.
            if (_currentSelectedSceneElement == null)
            {
                ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(502, "Please select scene element"));
                return;
            }

            try
            {
                if (_currentSelectedSceneElement is PolygonContainer polygonContainer)
                {
                    _logger.Info(MultiLang.ml.ml_string(511, "Background removal processing"));
                    // Change-everywhere is cleared before ChangeTexture reads it. The removal
                    // therefore stays on this element and its parts, and ChangeTexture gives it a
                    // new Texture rather than rewriting every element with the old path. The box
                    // stays cleared afterwards.
                    checkBoxChangeEverywhere.Checked = false;
                    // The old path is read before any material field changes, from the last
                    // polygon, which is also the one ChangeTexture uses as its source.
                    string oldTextureName = polygonContainer.Polygons.Last().MaterialExt.TexturePath;
                    // One Texture object is shared by all polygons and triangles here.
                    // ChangeTexture then gives the source material another new Texture and copies
                    // that one outward.
                    SharpGL.SceneGraph.Assets.Texture newTexture = new SharpGL.SceneGraph.Assets.Texture();

                    foreach (var polygon in polygonContainer.Polygons)
                    {
                        polygon.MaterialExt.Texture = newTexture;
                        polygon.MaterialExt.HasVaryingAlphaChannelValues = true;
                        // The slider value is cast to byte, so a value above 255 wraps: 300
                        // becomes 44.
                        polygon.MaterialExt.TransparentBackgroundRemovalValueRange = (byte)sliderItemTextureBackgroundRemoveAccuracy.Value;
                        foreach (var triangle in polygon.Triangles)
                        {
                            triangle.MaterialExt.Texture = polygon.MaterialExt.Texture;
                            triangle.MaterialExt.HasVaryingAlphaChannelValues = true;
                            triangle.MaterialExt.TransparentBackgroundRemovalValueRange = (byte)sliderItemTextureBackgroundRemoveAccuracy.Value;
                        }
                    }
                    // Containers pass transparentEdges true, so faces aligned to the container
                    // bottom are hidden and pointed at default.jpg.
                    ChangeTexture(polygonContainer, oldTextureName, true);
                    // The alpha slider is disabled after every removal that completes without
                    // throwing. On the catch path its state is left unchanged.
                    sliderTextureAlpha.Enabled = false;
                }
                else if (_currentSelectedSceneElement is PolygonExtension polygon)
                {
                    _logger.Info(MultiLang.ml.ml_string(511, "Background removal processing"));
                    checkBoxChangeEverywhere.Checked = false;
                    // As with containers, the old path is captured before the material is altered.
                    string oldTextureName = polygon.MaterialExt.TexturePath;
                    polygon.MaterialExt.Texture = new SharpGL.SceneGraph.Assets.Texture();
                    polygon.MaterialExt.HasVaryingAlphaChannelValues = true;
                    polygon.MaterialExt.TransparentBackgroundRemovalValueRange = (byte)sliderItemTextureBackgroundRemoveAccuracy.Value;
                    // A single polygon passes false, so it is not hidden even when its alignment
                    // is ContainerBottom.
                    ChangeTexture(polygon, oldTextureName, false);
                    sliderTextureAlpha.Enabled = false;
                }
                else if (_currentSelectedSceneElement is SphereExtension sphere)
                {
                    _logger.Info(MultiLang.ml.ml_string(511, "Background removal processing"));
                    checkBoxChangeEverywhere.Checked = false;
                    string oldTextureName = sphere.MaterialExt.TexturePath;
                    sphere.MaterialExt.Texture = new SharpGL.SceneGraph.Assets.Texture();
                    sphere.MaterialExt.HasVaryingAlphaChannelValues = true;
                    sphere.MaterialExt.TransparentBackgroundRemovalValueRange = (byte)sliderItemTextureBackgroundRemoveAccuracy.Value;
                    // The sphere branch of ChangeTexture never reads transparentEdges, so the
                    // false here has no effect.
                    ChangeTexture(sphere, oldTextureName, false);
                    sliderTextureAlpha.Enabled = false;
                }
            }
            catch (Exception ex)
            {
                // On failure the exception is logged and its message is shown on the footer.
                _logger.Error(ex, MultiLang.ml.ml_string(511, "Background removal processing"));
                ProcessInfoMessageOnFooterPanel(MultiLang.ml.ml_string(511, "Background removal processing") + ": " + ex.Message);
                return;
            }
        }
        #endregion

        /// <summary>
        /// Stores a status string as a value under a fixed subkey of the current user's registry
        /// hive. Viewer mode skips the write entirely.
        /// </summary>
        private void UpdateAppStatusWindowsRegistry(string status)
        {
            if (UseViewerMode) return;
            try
            {
                // CreateSubKey opens the subkey or creates it when absent. The value is written as
                // a string, and the key is closed only when a key object was returned.
                var key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(@"Software\3DGENERATOR");
                if(key != null)
                {
                    key.SetValue("PelvaTorStatus", status);
                    key.Close();
                }
            }
            catch (Exception ex)
            {
                // Registry failures are logged at debug level only and are not shown to the user,
                // so a failure here never reaches the caller.
                _logger.Debug(ex, MultiLang.ml.ml_string(489, "PelvaTor application status cannot not be updated by using Windows registry key"));
            }
        }
    }
}
