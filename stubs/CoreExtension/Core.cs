// Stand-in for CoreExtension (the viewer's render engine): shared constants, vertex maths and the
// per-pixel image store of a texture.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using CoreExtension.PrimitivesExtension;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Core;
using SharpGL.SceneGraph.Primitives;

namespace CoreExtension.CoreExtension
{
    /// <summary>
    /// Values shared by all drawing code.
    /// </summary>
    public static class Constants
    {
        public static Color LineColor = Color.White;
    }

    /// <summary>
    /// ARGB pixels of a texture, by row-major pixel index.
    /// </summary>
    public class ImageDictionary
    {
        private readonly int[] _argb;

        public ImageDictionary(int size)
        {
            _argb = new int[size];
        }

        public int Count => _argb.Length;

        public Color this[int index]
        {
            get => Color.FromArgb(_argb[index]);
            set { if (index >= 0 && index < _argb.Length) _argb[index] = value.ToArgb(); }
        }
    }

    /// <summary>
    /// Vertex helpers: bounds, normals and the vertices held below a scene element.
    /// </summary>
    public static class VertexExtension
    {
        public static Vertex GetMaxVertexFromList(List<Vertex> vertices)
        {
            if (vertices.Count == 0) return new Vertex(0, 0, 0);
            return new Vertex(vertices.Max(v => v.X), vertices.Max(v => v.Y), vertices.Max(v => v.Z));
        }

        public static Vertex GetMinVertexFromList(List<Vertex> vertices)
        {
            if (vertices.Count == 0) return new Vertex(0, 0, 0);
            return new Vertex(vertices.Min(v => v.X), vertices.Min(v => v.Y), vertices.Min(v => v.Z));
        }

        /// <summary>
        /// Unit normal of a planar outline by Newell's method.
        /// </summary>
        public static Vertex Normal(IList<Vertex> outline)
        {
            float nx = 0, ny = 0, nz = 0;
            for (int i = 0; i < outline.Count; i++)
            {
                Vertex a = outline[i];
                Vertex b = outline[(i + 1) % outline.Count];
                nx += (a.Y - b.Y) * (a.Z + b.Z);
                ny += (a.Z - b.Z) * (a.X + b.X);
                nz += (a.X - b.X) * (a.Y + b.Y);
            }
            var n = new Vertex(nx, ny, nz);
            float len = (float)n.Magnitude();
            return len > 0 ? n / len : new Vertex(0, 0, 0);
        }

        /// <summary>
        /// Planar texture coordinates of a point: projected on the plane facing the normal's
        /// main axis; a texture group spans its min/max vertices once, otherwise one repeat is
        /// 10 scene units (1000 mm) divided by the scale; then rotated and offset.
        /// </summary>
        public static UV PlanarUV(Vertex p, Vertex n, global::CoreExtension.AssetsExtension.MaterialExtension m)
        {
            double ax = Math.Abs(n.X), ay = Math.Abs(n.Y), az = Math.Abs(n.Z);
            int ua, va;
            if (az >= ax && az >= ay) { ua = 0; va = 1; }
            else if (ay >= ax) { ua = 0; va = 2; }
            else { ua = 1; va = 2; }
            double u, v;
            var lt = m?.LinearTransformation;
            if (m != null && m.IsMemberOfTextureGroup)
            {
                double du = Axis(m.MaxTextureVertex, ua) - Axis(m.MinTextureVertex, ua);
                double dv = Axis(m.MaxTextureVertex, va) - Axis(m.MinTextureVertex, va);
                u = du != 0 ? (Axis(p, ua) - Axis(m.MinTextureVertex, ua)) / du : 0;
                v = dv != 0 ? (Axis(p, va) - Axis(m.MinTextureVertex, va)) / dv : 0;
            }
            else
            {
                double su = lt != null && lt.ScaleX != 0 ? Math.Abs(lt.ScaleX) : 1;
                double sv = lt != null && lt.ScaleY != 0 ? Math.Abs(lt.ScaleY) : 1;
                u = Axis(p, ua) * su / 10.0;
                v = Axis(p, va) * sv / 10.0;
            }
            if (lt != null)
            {
                double a = (lt.RotateZ + lt.RotateX) * Math.PI / 180;
                if (a != 0)
                {
                    double c = Math.Cos(a), s = Math.Sin(a);
                    double ru = u * c - v * s; v = u * s + v * c; u = ru;
                }
                u += lt.TranslateX; v += lt.TranslateY;
            }
            return new UV((float)u, (float)v);
        }

        private static double Axis(Vertex v, int axis)
        {
            return axis == 0 ? v.X : axis == 1 ? v.Y : v.Z;
        }

        /// <summary>
        /// Moves every vertex held in or below the element.
        /// </summary>
        public static void Translate(SceneElement root, Vertex delta)
        {
            foreach (var element in root.Traverse())
            {
                IEnumerable<Polygon> polygons = element is PolygonContainer container ? container.Polygons
                    : element is global::CoreExtension.ImportContainer.ObjPolygonGroup group ? group.Polygons
                    : element is Polygon polygon ? new[] { polygon } : Enumerable.Empty<Polygon>();
                foreach (var p in polygons)
                {
                    for (int i = 0; i < p.Vertices.Count; i++) p.Vertices[i] = p.Vertices[i] + delta;
                }
                if (element is SphereExtension sphere) sphere.Center = sphere.Center + delta;
                if (element is SharpGL.SceneGraph.Lighting.Light light) light.Position = light.Position + delta;
            }
        }

        /// <summary>
        /// Every polygon vertex held in or below the element (containers, polygons, OBJ groups,
        /// spheres by their bounding points).
        /// </summary>
        public static IEnumerable<Vertex> VerticesBelow(SceneElement root)
        {
            foreach (var element in root.Traverse())
            {
                if (element is PolygonContainer container)
                {
                    foreach (var v in container.AllVertices()) yield return v;
                }
                else if (element is global::CoreExtension.ImportContainer.ObjPolygonGroup group)
                {
                    foreach (var v in group.Polygons.SelectMany(p => p.Vertices)) yield return v;
                }
                else if (element is Polygon polygon)
                {
                    foreach (var v in polygon.Vertices) yield return v;
                }
                else if (element is SphereExtension sphere)
                {
                    yield return sphere.Center - new Vertex(sphere.Radius, sphere.Radius, sphere.Radius);
                    yield return sphere.Center + new Vertex(sphere.Radius, sphere.Radius, sphere.Radius);
                }
            }
        }
    }
}
