// Stand-in for CoreExtension (the viewer's render engine): OBJ interiors. ObjLoader really parses
// Wavefront .obj files (v, f, o/g, usemtl) and their .mtl materials (Kd, d, map_Kd).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using CoreExtension.AssetsExtension;
using CoreExtension.CoreExtension;
using CoreExtension.ImportContainer;
using CoreExtension.PrimitivesExtension;
using SharpGL;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Core;

namespace CoreExtension.ImportContainer
{
    /// <summary>
    /// The faces of one OBJ group that share a material, one polygon per face.
    /// </summary>
    public partial class ObjPolygonGroup : SceneElement
    {
        public ObjPolygonGroup()
        {
            Polygons = new List<PolygonExtension>();
            MaterialExt = new MaterialExtension();
        }

        /// <summary>
        /// The group's name as the file gives it (o/g name and material).
        /// </summary>
        public string ObjGroupName { get; set; }

        public List<PolygonExtension> Polygons { get; set; }

        /// <summary>
        /// The material every face of the group shares.
        /// </summary>
        public MaterialExtension MaterialExt { get; set; }

        /// <summary>
        /// Vertices of each polygon as read from the file, before the container's placement.
        /// </summary>
        public List<List<Vertex>> OriginalVertices { get; set; } = new List<List<Vertex>>();

        public bool IsFrozen { get; private set; }

        /// <summary>
        /// Frozen groups are drawn from a prepared list; without an OpenGL context this only
        /// records the state.
        /// </summary>
        public void Freeze(OpenGL gl)
        {
            IsFrozen = true;
        }

        public void Unfreeze(OpenGL gl)
        {
            IsFrozen = false;
        }
    }

    /// <summary>
    /// One object of an OBJ file, placed by offset, uniform scale and rotation about Z.
    /// </summary>
    public class ObjContainer : SceneElement
    {
        public ObjContainer()
        {
            ObjPolygonGroups = new List<ObjPolygonGroup>();
            Offset = new Vertex(0, 0, 0);
            Scale = 1;
            Rotation = 0;
        }

        public List<ObjPolygonGroup> ObjPolygonGroups { get; set; }

        public Vertex Offset { get; set; }
        public float Scale { get; set; }
        public float Rotation { get; set; }

        public void MoveTo(Vertex offset, OpenGL gl)
        {
            Offset = new Vertex(offset);
            ApplyPlacement();
        }

        public void Rescale(float scale, OpenGL gl)
        {
            Scale = scale;
            ApplyPlacement();
        }

        public void Rotate(float degrees, OpenGL gl)
        {
            Rotation = degrees;
            ApplyPlacement();
        }

        /// <summary>
        /// Recomputes every vertex from the file's values: scale, rotate about Z, then move.
        /// </summary>
        public void ApplyPlacement()
        {
            double a = Rotation * Math.PI / 180.0;
            float cos = (float)Math.Cos(a), sin = (float)Math.Sin(a);
            foreach (var group in ObjPolygonGroups)
            {
                for (int p = 0; p < group.Polygons.Count && p < group.OriginalVertices.Count; p++)
                {
                    var polygon = group.Polygons[p];
                    var original = group.OriginalVertices[p];
                    for (int i = 0; i < original.Count && i < polygon.Vertices.Count; i++)
                    {
                        Vertex o = original[i];
                        float x = o.X * Scale, y = o.Y * Scale, z = o.Z * Scale;
                        polygon.Vertices[i] = new Vertex(x * cos - y * sin + Offset.X, x * sin + y * cos + Offset.Y, z + Offset.Z);
                    }
                }
            }
        }
    }
}

namespace CoreExtension.ImportLoader
{
    public static class ObjLoader
    {
        /// <summary>
        /// Reads an OBJ file; each object (o or g) becomes an ObjContainer with one polygon group
        /// per material. The materials are added to the scene's assets.
        /// </summary>
        public static List<ObjContainer> Load(string fileName, Scene scene)
        {
            var culture = CultureInfo.InvariantCulture;
            var positions = new List<Vertex>();
            var materials = new Dictionary<string, MaterialExtension>();
            var result = new List<ObjContainer>();
            string directory = Path.GetDirectoryName(Path.GetFullPath(fileName));

            ObjContainer current = null;
            ObjPolygonGroup group = null;
            string currentMaterial = null;

            Func<string, float> num = s => float.Parse(s, NumberStyles.Float, culture);

            void StartContainer(string name)
            {
                current = new ObjContainer { Name = "obj:" + name };
                result.Add(current);
                group = null;
            }

            void StartGroup()
            {
                if (current == null) StartContainer(Path.GetFileNameWithoutExtension(fileName));
                string groupName = current.Name.Substring(4) + ":" + (currentMaterial ?? "default");
                group = new ObjPolygonGroup { Name = current.Name + ":" + groupName, ObjGroupName = groupName };
                if (currentMaterial != null && materials.TryGetValue(currentMaterial, out var material))
                {
                    group.MaterialExt = material;
                }
                current.ObjPolygonGroups.Add(group);
                current.AddChild(group);
            }

            foreach (var raw in File.ReadLines(fileName))
            {
                var line = raw.Trim();
                if (line.Length == 0 || line.StartsWith("#")) continue;
                var parts = line.Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                switch (parts[0])
                {
                    case "v":
                        positions.Add(new Vertex(num(parts[1]), num(parts[2]), num(parts[3])));
                        break;
                    case "o":
                    case "g":
                        StartContainer(parts.Length > 1 ? string.Join(" ", parts.Skip(1)) : "object" + result.Count);
                        break;
                    case "mtllib":
                        var mtl = Path.Combine(directory, string.Join(" ", parts.Skip(1)));
                        if (File.Exists(mtl)) LoadMaterials(mtl, materials, scene);
                        break;
                    case "usemtl":
                        currentMaterial = parts.Length > 1 ? parts[1] : null;
                        group = null;
                        break;
                    case "f":
                        if (group == null) StartGroup();
                        var outline = new List<Vertex>();
                        for (int k = 1; k < parts.Length; k++)
                        {
                            int index = int.Parse(parts[k].Split('/')[0], culture);
                            index = index < 0 ? positions.Count + index : index - 1;
                            outline.Add(new Vertex(positions[index]));
                        }
                        if (outline.Count < 3) break;
                        group.Polygons.Add(new PolygonExtension(outline)
                        {
                            Name = group.Name,
                            MaterialExt = group.MaterialExt,
                            FaceAlignment = FaceAlignment.None
                        });
                        group.OriginalVertices.Add(outline.Select(v => new Vertex(v)).ToList());
                        break;
                }
            }

            return result.Where(c => c.ObjPolygonGroups.Count > 0).ToList();
        }

        private static void LoadMaterials(string mtlFile, Dictionary<string, MaterialExtension> materials, Scene scene)
        {
            var culture = CultureInfo.InvariantCulture;
            string directory = Path.GetDirectoryName(mtlFile);
            MaterialExtension material = null;
            foreach (var raw in File.ReadLines(mtlFile))
            {
                var line = raw.Trim();
                if (line.Length == 0 || line.StartsWith("#")) continue;
                var parts = line.Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                switch (parts[0])
                {
                    case "newmtl":
                        material = new MaterialExtension { Name = parts.Length > 1 ? parts[1] : "material" };
                        materials[material.Name] = material;
                        scene?.Assets.Add(material);
                        break;
                    case "Kd":
                        if (material != null)
                        {
                            material.Diffuse = Color.FromArgb(
                                (int)(255 * Clamp(float.Parse(parts[1], culture))),
                                (int)(255 * Clamp(float.Parse(parts[2], culture))),
                                (int)(255 * Clamp(float.Parse(parts[3], culture))));
                        }
                        break;
                    case "d":
                        if (material != null)
                        {
                            material.AlphaChannelValue = (int)(255 * Clamp(float.Parse(parts[1], culture)));
                        }
                        break;
                    case "map_Kd":
                        if (material != null)
                        {
                            material.TexturePath = Path.Combine(directory, string.Join(" ", parts.Skip(1)));
                        }
                        break;
                }
            }
        }

        private static float Clamp(float value)
        {
            return Math.Max(0, Math.Min(1, value));
        }
    }
}
