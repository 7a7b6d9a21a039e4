// Stand-in for CoreExtension (the viewer's render engine): a plain ray tracer and path tracer.
// They gather the triangles of every enabled polygon, container and OBJ group of the scene, the
// spheres and the lights, and shade each pixel of the requested image from them (Lambert light,
// hard shadows, see-through alpha, planar texture mapping). Nothing is drawn with OpenGL.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using CoreExtension.AssetsExtension;
using CoreExtension.ImportContainer;
using CoreExtension.LightingExtension;
using CoreExtension.PrimitivesExtension;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Cameras;
using SharpGL.SceneGraph.Core;
using SharpGL.SceneGraph.Effects;
using SharpGL.SceneGraph.Lighting;
using SharpGL.SceneGraph.Primitives;

namespace CoreExtension.EffectsExtension
{
    /// <summary>
    /// Scene geometry prepared for tracing: triangles in a bounding volume hierarchy, spheres,
    /// lights and the camera rays.
    /// </summary>
    internal class TraceScene
    {
        internal struct Vec
        {
            public double X, Y, Z;
            public Vec(double x, double y, double z) { X = x; Y = y; Z = z; }
            public static Vec operator +(Vec a, Vec b) => new Vec(a.X + b.X, a.Y + b.Y, a.Z + b.Z);
            public static Vec operator -(Vec a, Vec b) => new Vec(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
            public static Vec operator *(Vec a, double s) => new Vec(a.X * s, a.Y * s, a.Z * s);
            public double Dot(Vec b) => X * b.X + Y * b.Y + Z * b.Z;
            public Vec Cross(Vec b) => new Vec(Y * b.Z - Z * b.Y, Z * b.X - X * b.Z, X * b.Y - Y * b.X);
            public double Length => Math.Sqrt(X * X + Y * Y + Z * Z);
            public Vec Normalized() { double l = Length; return l > 0 ? this * (1 / l) : this; }
            public double this[int axis] => axis == 0 ? X : axis == 1 ? Y : Z;
            public static Vec From(Vertex v) => new Vec(v.X, v.Y, v.Z);
        }

        internal class Tri
        {
            public Vec A, E1, E2, N, Min, Max, Centre;
            public SceneElement Owner;
            public SceneElement Container;
            public MaterialExtension Material;
            public Color BaseColor;
        }

        internal class Sph
        {
            public Vec C; public double R; public SphereExtension Owner;
        }

        internal class Lamp
        {
            public Vec P; public double Intensity; public bool Shadow;
        }

        private class Node
        {
            public Vec Min, Max; public Node Left, Right; public List<Tri> Tris;
        }

        internal struct Hit
        {
            public double T; public Tri Tri; public Sph Sph; public Vec P, N;
        }

        private readonly List<Tri> _tris = new List<Tri>();
        private readonly List<Sph> _spheres = new List<Sph>();
        internal readonly List<Lamp> Lamps = new List<Lamp>();
        private readonly Node _root;
        private readonly int _width, _height;

        // camera
        private readonly bool _ortho;
        private Vec _eye, _forward, _right, _up;
        private double _halfW, _halfH;
        private double _oLeft, _oRight, _oTop, _oBottom;
        private readonly double[] _viewRotation = { 0, 0, 0 };

        public TraceScene(int width, int height, SceneContainer container, Camera camera)
        {
            _width = Math.Max(1, width);
            _height = Math.Max(1, height);

            foreach (var effect in container.Effects.OfType<LinearTransformationEffect>())
            {
                _viewRotation[0] += effect.LinearTransformation.RotateX;
                _viewRotation[1] += effect.LinearTransformation.RotateY;
                _viewRotation[2] += effect.LinearTransformation.RotateZ;
            }

            Gather(container);
            _root = Build(_tris, 0);

            if (camera is OrthographicCamera ortho)
            {
                _ortho = true;
                _oLeft = ortho.Left; _oRight = ortho.Right; _oTop = ortho.Top; _oBottom = ortho.Bottom;
            }
            else
            {
                Vec position = camera != null ? Vec.From(camera.Position) : new Vec(0, -10, 0);
                Vec target = new Vec(0, 0, 0);
                Vec up = new Vec(0, 0, 1);
                double fov = 60;
                if (camera is LookAtCamera lookAt)
                {
                    target = Vec.From(lookAt.Target);
                    up = Vec.From(lookAt.UpVector);
                }
                if (camera is PerspectiveCamera perspective)
                {
                    fov = perspective.FieldOfView;
                }
                _eye = position;
                _forward = (target - position).Normalized();
                if (_forward.Length == 0) _forward = new Vec(0, 1, 0);
                _right = _forward.Cross(up).Normalized();
                if (_right.Length == 0) _right = _forward.Cross(new Vec(0, 1, 0)).Normalized();
                _up = _right.Cross(_forward).Normalized();
                _halfH = Math.Tan(fov * Math.PI / 360.0);
                _halfW = _halfH * _width / _height;
            }
        }

        private static bool IsShown(SceneElement element)
        {
            for (var e = element; e != null; e = e.Parent)
            {
                if (!e.IsEnabled) return false;
            }
            return true;
        }

        private void Gather(SceneElement root)
        {
            foreach (var element in root.Traverse())
            {
                if (!IsShown(element)) continue;
                switch (element)
                {
                    case PolygonContainer container:
                        foreach (var polygon in container.Polygons) AddPolygon(polygon, container);
                        break;
                    case ObjPolygonGroup group:
                        foreach (var polygon in group.Polygons) AddPolygon(polygon, group);
                        break;
                    case Polygon polygon:
                        AddPolygon(polygon, polygon.Parent);
                        break;
                    case SphereExtension sphere:
                        if (sphere.MaterialExt == null || sphere.MaterialExt.Visibility)
                            _spheres.Add(new Sph { C = Vec.From(sphere.Center), R = sphere.Radius, Owner = sphere });
                        break;
                    case Light light:
                        if (!light.On) break;
                        var extension = light as LightExtension;
                        Lamps.Add(new Lamp
                        {
                            P = Vec.From(light.Position),
                            Intensity = extension != null ? extension.Intensity : double.PositiveInfinity,
                            Shadow = extension != null && extension.ResultsShadow
                        });
                        break;
                }
            }
        }

        private void AddPolygon(Polygon polygon, SceneElement container)
        {
            var extension = polygon as PolygonExtension;
            if (extension != null && !extension.IsEnabled) return;
            if (extension != null && extension.IsTriangulated && extension.Triangles.Count > 0)
            {
                foreach (var triangle in extension.Triangles) AddPolygon(triangle, container);
                return;
            }
            var material = extension?.MaterialExt;
            if (material != null && !material.Visibility) return;
            Color baseColor = material != null ? material.Diffuse : (polygon.Material != null ? polygon.Material.Diffuse : Color.LightGray);
            foreach (var face in polygon.Faces)
            {
                var points = face.Indices.Where(i => i.Vertex >= 0 && i.Vertex < polygon.Vertices.Count)
                    .Select(i => Vec.From(polygon.Vertices[i.Vertex])).ToList();
                foreach (var t in Triangulate(points))
                {
                    AddTriangle(points[t[0]], points[t[1]], points[t[2]], polygon, container, material, baseColor);
                }
            }
        }

        /// <summary>
        /// Ear clipping of a planar outline (convex or not) in the plane facing its normal's
        /// main axis; returns index triples.
        /// </summary>
        private static List<int[]> Triangulate(List<Vec> points)
        {
            var result = new List<int[]>();
            int n = points.Count;
            if (n < 3) return result;
            Vec normal = new Vec(0, 0, 0);
            for (int i = 0; i < n; i++)
            {
                Vec a = points[i], b = points[(i + 1) % n];
                normal = normal + new Vec((a.Y - b.Y) * (a.Z + b.Z), (a.Z - b.Z) * (a.X + b.X), (a.X - b.X) * (a.Y + b.Y));
            }
            int ua, va;
            double ax = Math.Abs(normal.X), ay = Math.Abs(normal.Y), az = Math.Abs(normal.Z);
            if (az >= ax && az >= ay) { ua = 0; va = 1; } else if (ay >= ax) { ua = 2; va = 0; } else { ua = 1; va = 2; }
            double sign = normal[3 - ua - va] >= 0 ? 1 : -1;
            double Cross(int o, int a, int b) =>
                ((points[a][ua] - points[o][ua]) * (points[b][va] - points[o][va]) - (points[a][va] - points[o][va]) * (points[b][ua] - points[o][ua])) * sign;
            bool Inside(int p, int a, int b, int c) => Cross(a, b, p) >= 0 && Cross(b, c, p) >= 0 && Cross(c, a, p) >= 0;

            var idx = Enumerable.Range(0, n).ToList();
            int guard = 0;
            while (idx.Count > 3 && guard++ < n * n)
            {
                bool clipped = false;
                for (int i = 0; i < idx.Count; i++)
                {
                    int a = idx[(i + idx.Count - 1) % idx.Count], b = idx[i], c = idx[(i + 1) % idx.Count];
                    if (Cross(a, b, c) <= 0) continue;
                    bool ear = true;
                    foreach (int p in idx)
                    {
                        if (p == a || p == b || p == c) continue;
                        if (Inside(p, a, b, c)) { ear = false; break; }
                    }
                    if (!ear) continue;
                    result.Add(new[] { a, b, c });
                    idx.RemoveAt(i);
                    clipped = true;
                    break;
                }
                if (!clipped) break;
            }
            if (idx.Count == 3)
            {
                result.Add(new[] { idx[0], idx[1], idx[2] });
            }
            else
            {
                // degenerate outline: fall back to a fan over what is left
                for (int k = 1; k + 1 < idx.Count; k++) result.Add(new[] { idx[0], idx[k], idx[k + 1] });
            }
            return result;
        }

        private void AddTriangle(Vec a, Vec b, Vec c, SceneElement owner, SceneElement container, MaterialExtension material, Color baseColor)
        {
            var t = new Tri { A = a, E1 = b - a, E2 = c - a, Owner = owner, Container = container, Material = material, BaseColor = baseColor };
            t.N = t.E1.Cross(t.E2).Normalized();
            if (t.N.Length == 0) return;
            t.Min = new Vec(Math.Min(a.X, Math.Min(b.X, c.X)), Math.Min(a.Y, Math.Min(b.Y, c.Y)), Math.Min(a.Z, Math.Min(b.Z, c.Z)));
            t.Max = new Vec(Math.Max(a.X, Math.Max(b.X, c.X)), Math.Max(a.Y, Math.Max(b.Y, c.Y)), Math.Max(a.Z, Math.Max(b.Z, c.Z)));
            t.Centre = (a + b + c) * (1.0 / 3);
            _tris.Add(t);
        }

        private static Node Build(List<Tri> tris, int depth)
        {
            var node = new Node();
            if (tris.Count == 0)
            {
                node.Min = node.Max = new Vec(0, 0, 0);
                node.Tris = tris;
                return node;
            }
            node.Min = new Vec(tris.Min(t => t.Min.X), tris.Min(t => t.Min.Y), tris.Min(t => t.Min.Z));
            node.Max = new Vec(tris.Max(t => t.Max.X), tris.Max(t => t.Max.Y), tris.Max(t => t.Max.Z));
            if (tris.Count <= 4 || depth > 40)
            {
                node.Tris = tris;
                return node;
            }
            Vec size = node.Max - node.Min;
            int axis = size.X >= size.Y && size.X >= size.Z ? 0 : size.Y >= size.Z ? 1 : 2;
            var sorted = tris.OrderBy(t => t.Centre[axis]).ToList();
            int half = sorted.Count / 2;
            node.Left = Build(sorted.GetRange(0, half), depth + 1);
            node.Right = Build(sorted.GetRange(half, sorted.Count - half), depth + 1);
            return node;
        }

        private static bool HitsBox(Vec min, Vec max, Vec o, Vec invD, double tMax)
        {
            double t0 = 0, t1 = tMax;
            for (int axis = 0; axis < 3; axis++)
            {
                double near = (min[axis] - o[axis]) * invD[axis];
                double far = (max[axis] - o[axis]) * invD[axis];
                if (near > far) { var s = near; near = far; far = s; }
                if (double.IsNaN(near) || double.IsNaN(far)) continue;
                t0 = Math.Max(t0, near);
                t1 = Math.Min(t1, far);
                if (t0 > t1) return false;
            }
            return true;
        }

        private static double IntersectTri(Tri t, Vec o, Vec d)
        {
            Vec p = d.Cross(t.E2);
            double det = t.E1.Dot(p);
            if (Math.Abs(det) < 1e-12) return -1;
            double inv = 1 / det;
            Vec s = o - t.A;
            double u = s.Dot(p) * inv;
            if (u < 0 || u > 1) return -1;
            Vec q = s.Cross(t.E1);
            double v = d.Dot(q) * inv;
            if (v < 0 || u + v > 1) return -1;
            return t.E2.Dot(q) * inv;
        }

        internal bool Intersect(Vec o, Vec d, double tMin, double tMax, out Hit hit)
        {
            hit = new Hit { T = tMax };
            bool found = false;
            var invD = new Vec(1 / d.X, 1 / d.Y, 1 / d.Z);
            var stack = new Stack<Node>();
            stack.Push(_root);
            while (stack.Count > 0)
            {
                var node = stack.Pop();
                if (!HitsBox(node.Min, node.Max, o, invD, hit.T)) continue;
                if (node.Tris != null)
                {
                    foreach (var t in node.Tris)
                    {
                        double dist = IntersectTri(t, o, d);
                        if (dist > tMin && dist < hit.T)
                        {
                            hit.T = dist; hit.Tri = t; hit.Sph = null; found = true;
                        }
                    }
                }
                else
                {
                    stack.Push(node.Left);
                    stack.Push(node.Right);
                }
            }
            foreach (var s in _spheres)
            {
                Vec oc = o - s.C;
                double b = oc.Dot(d), c = oc.Dot(oc) - s.R * s.R, disc = b * b - c;
                if (disc < 0) continue;
                double sq = Math.Sqrt(disc);
                double dist = -b - sq > tMin ? -b - sq : -b + sq;
                if (dist > tMin && dist < hit.T)
                {
                    hit.T = dist; hit.Sph = s; hit.Tri = null; found = true;
                }
            }
            if (found)
            {
                hit.P = o + d * hit.T;
                hit.N = hit.Tri != null ? hit.Tri.N : (hit.P - hit.Sph.C).Normalized();
            }
            return found;
        }

        private Vec Unrotate(Vec v)
        {
            // The scene container's transformation rotates X, then Y, then Z; undo it in reverse.
            v = RotateAxis(v, 2, -_viewRotation[2]);
            v = RotateAxis(v, 1, -_viewRotation[1]);
            v = RotateAxis(v, 0, -_viewRotation[0]);
            return v;
        }

        private static Vec RotateAxis(Vec v, int axis, double degrees)
        {
            if (degrees == 0) return v;
            double a = degrees * Math.PI / 180, c = Math.Cos(a), s = Math.Sin(a);
            switch (axis)
            {
                case 0: return new Vec(v.X, v.Y * c - v.Z * s, v.Y * s + v.Z * c);
                case 1: return new Vec(v.X * c + v.Z * s, v.Y, -v.X * s + v.Z * c);
                default: return new Vec(v.X * c - v.Y * s, v.X * s + v.Y * c, v.Z);
            }
        }

        /// <summary>
        /// The ray through image point (px, py), with py = 0 the top row.
        /// </summary>
        internal void CameraRay(double px, double py, out Vec origin, out Vec direction)
        {
            double sx = px / _width * 2 - 1;
            double sy = 1 - py / _height * 2;
            if (_ortho)
            {
                double x = _oLeft + (sx + 1) / 2 * (_oRight - _oLeft);
                double y = _oBottom + (sy + 1) / 2 * (_oTop - _oBottom);
                origin = Unrotate(new Vec(x, y, 1e6));
                direction = Unrotate(new Vec(0, 0, -1));
            }
            else
            {
                origin = _eye;
                direction = (_forward + _right * (sx * _halfW) + _up * (sy * _halfH)).Normalized();
            }
        }

        internal static Color SurfaceColor(Hit hit)
        {
            if (hit.Sph != null)
            {
                var m = hit.Sph.Owner.MaterialExt;
                return m != null ? Sample(m, hit.P, hit.N) ?? m.Diffuse : Color.LightGray;
            }
            var t = hit.Tri;
            if (t.Material != null)
            {
                return Sample(t.Material, hit.P, hit.N) ?? t.BaseColor;
            }
            return t.BaseColor;
        }

        /// <summary>
        /// Texture lookup at the planar texture coordinates of the hit point.
        /// </summary>
        private static Color? Sample(MaterialExtension m, Vec p, Vec n)
        {
            if (m.Image == null || m.ImageWidth <= 0 || m.ImageHeight <= 0) return null;
            var uv = CoreExtension.VertexExtension.PlanarUV(new Vertex((float)p.X, (float)p.Y, (float)p.Z),
                new Vertex((float)n.X, (float)n.Y, (float)n.Z), m);
            double u = uv.U - Math.Floor(uv.U), v = uv.V - Math.Floor(uv.V);
            int x = Math.Min(m.ImageWidth - 1, (int)(u * m.ImageWidth));
            int y = Math.Min(m.ImageHeight - 1, (int)(v * m.ImageHeight));
            int index = y * m.ImageWidth + x;
            return index < m.Image.Count ? m.Image[index] : (Color?)null;
        }

        internal static double Alpha(Hit hit)
        {
            var m = hit.Tri != null ? hit.Tri.Material : hit.Sph.Owner.MaterialExt;
            return m == null ? 1 : Math.Max(0, Math.Min(255, m.AlphaChannelValue)) / 255.0;
        }

        internal static SceneElement Owner(Hit hit)
        {
            return hit.Tri != null ? hit.Tri.Owner : hit.Sph.Owner;
        }

        internal static SceneElement ContainerOf(Hit hit)
        {
            return hit.Tri != null ? hit.Tri.Container ?? hit.Tri.Owner : hit.Sph.Owner;
        }
    }

    /// <summary>
    /// Renders the image line by line from the scene's geometry and lights.
    /// </summary>
    public class RayTracer
    {
        private readonly TraceScene _scene;
        private readonly int _maxDepth;
        private readonly int _samples;
        private readonly float _ambient;
        private readonly Color _backColor;

        public RayTracer(int width, int height, int maxRecursionDepth, int multiSampling, SceneContainer container,
            Camera camera, float globalAmbientLight, Color backColor)
        {
            Width = Math.Max(1, width);
            Height = Math.Max(1, height);
            _maxDepth = Math.Max(1, maxRecursionDepth);
            _samples = Math.Max(1, multiSampling);
            _ambient = globalAmbientLight;
            _backColor = backColor;
            _scene = new TraceScene(Width, Height, container, camera);
        }

        public int Width { get; }
        public int Height { get; }

        /// <summary>
        /// RGB bytes of image row y (0 = top), Width * 3 long.
        /// </summary>
        public byte[] RenderLine(int y)
        {
            var line = new byte[Width * 3];
            for (int x = 0; x < Width; x++)
            {
                double r = 0, g = 0, b = 0;
                for (int s = 0; s < _samples; s++)
                {
                    double ox = _samples == 1 ? 0.5 : Halton(s + 1, 2);
                    double oy = _samples == 1 ? 0.5 : Halton(s + 1, 3);
                    _scene.CameraRay(x + ox, y + oy, out var o, out var d);
                    var c = Trace(o, d, _maxDepth);
                    r += c.X; g += c.Y; b += c.Z;
                }
                line[3 * x] = ToByte(r / _samples);
                line[3 * x + 1] = ToByte(g / _samples);
                line[3 * x + 2] = ToByte(b / _samples);
            }
            return line;
        }

        internal static byte ToByte(double value)
        {
            return (byte)Math.Max(0, Math.Min(255, Math.Round(value * 255)));
        }

        internal static double Halton(int index, int radix)
        {
            double result = 0, f = 1.0 / radix;
            for (int i = index; i > 0; i /= radix, f /= radix) result += f * (i % radix);
            return result;
        }

        private TraceScene.Vec Trace(TraceScene.Vec o, TraceScene.Vec d, int depth)
        {
            if (!_scene.Intersect(o, d, 1e-4, double.MaxValue, out var hit))
            {
                return new TraceScene.Vec(_backColor.R / 255.0, _backColor.G / 255.0, _backColor.B / 255.0);
            }
            var local = Shade(hit, d);
            double alpha = TraceScene.Alpha(hit);
            if (alpha < 1 && depth > 1)
            {
                var behind = Trace(hit.P + d * 1e-3, d, depth - 1);
                return local * alpha + behind * (1 - alpha);
            }
            return local;
        }

        internal TraceScene.Vec Shade(TraceScene.Hit hit, TraceScene.Vec d)
        {
            Color c = TraceScene.SurfaceColor(hit);
            var n = hit.N.Dot(d) > 0 ? hit.N * -1 : hit.N;
            double light = _ambient;
            foreach (var lamp in _scene.Lamps)
            {
                var toLight = lamp.P - hit.P;
                double dist = toLight.Length;
                if (dist <= 0) continue;
                var l = toLight * (1 / dist);
                double lambert = n.Dot(l);
                if (lambert <= 0) continue;
                if (lamp.Shadow && _scene.Intersect(hit.P + n * 1e-3, l, 1e-4, dist, out var blocker) && TraceScene.Alpha(blocker) > 0.5)
                {
                    continue;
                }
                double falloff = double.IsInfinity(lamp.Intensity) ? 1 : Math.Min(1, lamp.Intensity * ParserExtension.GeneratorXmlFormat.UnitsPerMillimetre / dist);
                light += lambert * falloff;
            }
            light = Math.Min(1.5, light);
            return new TraceScene.Vec(c.R / 255.0 * light, c.G / 255.0 * light, c.B / 255.0 * light);
        }

        /// <summary>
        /// The element seen at control pixel (x, y), or null.
        /// </summary>
        public SceneElement DoHitTest(int x, int y)
        {
            _scene.CameraRay(x + 0.5, y + 0.5, out var o, out var d);
            return _scene.Intersect(o, d, 1e-4, double.MaxValue, out var hit) ? TraceScene.Owner(hit) : null;
        }

        /// <summary>
        /// Name of the container of the element seen at (x, y), or an empty string.
        /// </summary>
        public string DoBBoxHitTest(int x, int y)
        {
            _scene.CameraRay(x + 0.5, y + 0.5, out var o, out var d);
            if (!_scene.Intersect(o, d, 1e-4, double.MaxValue, out var hit)) return string.Empty;
            return TraceScene.ContainerOf(hit)?.Name ?? string.Empty;
        }
    }

    /// <summary>
    /// A path tracer: the ray tracer's direct light plus random hemisphere samples for the
    /// ambient share (ambient occlusion), averaged over the given samples per pixel.
    /// </summary>
    public class PathTracer
    {
        public enum RandomAlgorithmType
        {
            Jenkins96,
            Standard
        }

        private readonly TraceScene _scene;
        private readonly RayTracer _direct;
        private readonly int _samples;
        private readonly float _ambient;
        private readonly RandomAlgorithmType _random;

        public PathTracer(int width, int height, int maxRecursionDepth, int samples, SceneContainer container,
            Camera camera, RandomAlgorithmType randomAlgorithm, float globalAmbientLight)
        {
            Width = Math.Max(1, width);
            Height = Math.Max(1, height);
            _samples = Math.Max(1, samples);
            _ambient = globalAmbientLight;
            _random = randomAlgorithm;
            _scene = new TraceScene(Width, Height, container, camera);
            _direct = new RayTracer(Width, Height, maxRecursionDepth, 1, container, camera, 0, Color.Black);
        }

        public int Width { get; }
        public int Height { get; }

        private static uint Jenkins96(uint a, uint b, uint c)
        {
            a -= b; a -= c; a ^= c >> 13; b -= c; b -= a; b ^= a << 8; c -= a; c -= b; c ^= b >> 13;
            a -= b; a -= c; a ^= c >> 12; b -= c; b -= a; b ^= a << 16; c -= a; c -= b; c ^= b >> 5;
            a -= b; a -= c; a ^= c >> 3; b -= c; b -= a; b ^= a << 10; c -= a; c -= b; c ^= b >> 15;
            return c;
        }

        public byte[] RenderLine(int y)
        {
            var line = new byte[Width * 3];
            var rnd = new Random(y * 7919 + 17);
            for (int x = 0; x < Width; x++)
            {
                double r = 0, g = 0, b = 0;
                for (int s = 0; s < _samples; s++)
                {
                    double u1, u2;
                    if (_random == RandomAlgorithmType.Jenkins96)
                    {
                        // hash the pixel and sample number twice so neighbouring pixels decorrelate
                        uint h1 = Jenkins96((uint)x * 73856093u + 0x9e3779b9u, (uint)y * 19349663u + 0x7f4a7c15u, (uint)s * 83492791u + 0x85ebca6bu);
                        uint h2 = Jenkins96(h1, (uint)s + 0xc2b2ae35u, (uint)(x ^ (y << 16)));
                        u1 = h1 / (double)uint.MaxValue;
                        u2 = Jenkins96(h2, h1, 0x27d4eb2fu) / (double)uint.MaxValue;
                    }
                    else
                    {
                        u1 = rnd.NextDouble(); u2 = rnd.NextDouble();
                    }
                    _scene.CameraRay(x + u1, y + u2, out var o, out var d);
                    if (!_scene.Intersect(o, d, 1e-4, double.MaxValue, out var hit))
                    {
                        continue;
                    }
                    var direct = _direct.Shade(hit, d);
                    var n = hit.N.Dot(d) > 0 ? hit.N * -1 : hit.N;
                    // one cosine-weighted hemisphere sample: open sky adds the ambient share
                    var tangent = (Math.Abs(n.X) > 0.5 ? new TraceScene.Vec(0, 1, 0) : new TraceScene.Vec(1, 0, 0)).Cross(n).Normalized();
                    var bitangent = n.Cross(tangent);
                    double phi = 2 * Math.PI * u1, rr = Math.Sqrt(u2);
                    var dir = (tangent * (Math.Cos(phi) * rr) + bitangent * (Math.Sin(phi) * rr) + n * Math.Sqrt(1 - u2)).Normalized();
                    bool open = !_scene.Intersect(hit.P + n * 1e-3, dir, 1e-4, double.MaxValue, out _);
                    Color c = TraceScene.SurfaceColor(hit);
                    double ambient = open ? _ambient : 0;
                    r += direct.X + c.R / 255.0 * ambient;
                    g += direct.Y + c.G / 255.0 * ambient;
                    b += direct.Z + c.B / 255.0 * ambient;
                }
                line[3 * x] = RayTracer.ToByte(r / _samples);
                line[3 * x + 1] = RayTracer.ToByte(g / _samples);
                line[3 * x + 2] = RayTracer.ToByte(b / _samples);
            }
            return line;
        }
    }
}
