// Stand-in for the devDept.Eyeshot.Entities part of the devDept.Eyeshot CAD control (not served by
// any registry): entities keep their geometry (vertices, triangles, curves) and transform it for
// real; they draw nothing.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Runtime.Serialization;
using devDept.Geometry;
using devDept.Graphics;

namespace devDept.Eyeshot.Entities
{
    public enum colorMethodType { byLayer, byEntity, byParent }
    public enum entityNatureType { Polygon, Wire, Surface, Volume, Text }

    /// <summary>Three vertex indices of a triangle.</summary>
    [Serializable]
    public class IndexTriangle : ICloneable
    {
        public int V1, V2, V3;
        public IndexTriangle(int v1, int v2, int v3) { V1 = v1; V2 = v2; V3 = v3; }
        public object Clone() => new IndexTriangle(V1, V2, V3);
    }

    /// <summary>A vertex hit by a pick: the entity index and the vertex position.</summary>
    public class HitVertex
    {
        public int EntityIndex;
        public int VertexIndex;
        public Point3D Vertex;
        public HitVertex(Point3D vertex, int entityIndex, int vertexIndex) { Vertex = vertex; EntityIndex = entityIndex; VertexIndex = vertexIndex; }
    }

    [Serializable]
    public class Entity : ICloneable, IDisposable, ISerializable
    {
        /// <summary>Positions of the entity (for curves the tessellation, for meshes the mesh vertices).</summary>
        protected internal Point3D[] _vertices = new Point3D[0];
        /// <summary>Triangles over _vertices for the entities that have faces (Mesh, Solid, Brep).</summary>
        internal List<IndexTriangle> facets = new List<IndexTriangle>();

        public Color Color = Color.Black;
        public colorMethodType ColorMethod = colorMethodType.byLayer;
        public string LayerName = "Default";
        public string LineTypeName;
        public colorMethodType LineTypeMethod = colorMethodType.byLayer;
        public float LineWeight = 1;
        public colorMethodType LineWeightMethod = colorMethodType.byLayer;
        public string MaterialName;
        public bool Visible = true;
        public bool Selected;
        public bool Selectable = true;
        public object EntityData;
        public int GroupIndex = -1;
        public entityNatureType Nature;
        public regenType RegenMode = regenType.RegenAndCompile;
        protected Point3D boxMin, boxMax;

        public Entity() { }
        public Entity(entityNatureType nature) { Nature = nature; }
        public Entity(Entity another, bool keepTessellation)
        {
            CopyFrom(another);
        }
        public Entity(SerializationInfo info, StreamingContext context)
        {
            _vertices = (Point3D[])info.GetValue("vertices", typeof(Point3D[]));
            Color = (Color)info.GetValue("color", typeof(Color));
            LayerName = info.GetString("layer");
            Visible = info.GetBoolean("visible");
        }
        public virtual void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("vertices", _vertices);
            info.AddValue("color", Color);
            info.AddValue("layer", LayerName);
            info.AddValue("visible", Visible);
        }

        internal void CopyFrom(Entity a)
        {
            _vertices = a._vertices?.Select(p => (Point3D)p.Clone()).ToArray();
            facets = a.facets.Select(t => (IndexTriangle)t.Clone()).ToList();
            Color = a.Color; ColorMethod = a.ColorMethod; LayerName = a.LayerName; LineTypeName = a.LineTypeName;
            LineTypeMethod = a.LineTypeMethod; LineWeight = a.LineWeight; LineWeightMethod = a.LineWeightMethod;
            MaterialName = a.MaterialName; Visible = a.Visible; Selectable = a.Selectable; EntityData = a.EntityData;
            GroupIndex = a.GroupIndex; Nature = a.Nature;
            boxMin = a.boxMin == null ? null : (Point3D)a.boxMin.Clone();
            boxMax = a.boxMax == null ? null : (Point3D)a.boxMax.Clone();
        }

        public virtual Point3D[] Vertices { get => _vertices; set => _vertices = value; }

        /// <summary>Smallest corner of the axis-aligned box, as of the last Regen or transformation.</summary>
        public Point3D BoxMin { get { if (boxMin == null) UpdateBox(); return boxMin; } }
        public Point3D BoxMax { get { if (boxMax == null) UpdateBox(); return boxMax; } }
        public Vector3D BoxSize => BoxMax - BoxMin;

        /// <summary>Points whose box is the entity's box.</summary>
        protected virtual IList<Point3D> BoxPoints() => _vertices ?? new Point3D[0];

        protected void UpdateBox()
        {
            var pts = BoxPoints();
            if (pts == null || pts.Count == 0) { boxMin = Point3D.Origin; boxMax = Point3D.Origin; return; }
            Utility.BoundingBox(pts, out boxMin, out boxMax);
        }

        public virtual Point3D[] EstimateBoundingBox(BlockKeyedCollection blocks, LayerKeyedCollection layers)
        {
            UpdateBox(); return new[] { boxMin, boxMax };
        }

        public virtual void Regen(double chordalErr) { UpdateBox(); if (RegenMode == regenType.RegenAndCompile) RegenMode = regenType.CompileOnly; }
        public virtual void Regen(RegenParams data) => Regen(data == null ? 0.1 : data.ChordalErr);
        public virtual void Compile(CompileParams data) { RegenMode = regenType.NotNeeded; }
        protected void InitGraphicsData(RenderContextBase rc) { drawData = new object(); }
        protected object drawData;

        public virtual void TransformBy(Transformation xform)
        {
            if (_vertices != null) for (int i = 0; i < _vertices.Length; i++) _vertices[i] = xform * _vertices[i];
            UpdateBox();
        }
        public void Translate(double dx, double dy, double dz = 0) => TransformBy(new Translation(dx, dy, dz));
        public void Translate(Vector3D v) => TransformBy(new Translation(v));
        public void Rotate(double angleRad, Vector3D axis) => TransformBy(new Rotation(angleRad, axis));
        public void Rotate(double angleRad, Vector3D axis, Point3D center) => TransformBy(new Rotation(angleRad, axis, center));
        /// <summary>Turns about the axis through the two points.</summary>
        public void Rotate(double angleRad, Point3D axisStart, Point3D axisEnd) => TransformBy(new Rotation(angleRad, axisEnd - axisStart, axisStart));
        public void Scale(double factor) => TransformBy(new Scaling(factor));
        public void Scale(double sx, double sy, double sz) => TransformBy(new Scaling(sx, sy, sz));
        public void Scale(Point3D center, double factor) => TransformBy(new Scaling(center, factor));
        public void Scale(Point3D center, double sx, double sy, double sz) => TransformBy(new Scaling(center, sx, sy, sz));

        public virtual object Clone() { var e = (Entity)MemberwiseClone(); e.CopyFrom(this); return e; }
        public virtual object CloneWithTessellation() => Clone();
        public virtual void Dispose() { }
        public virtual EntitySurrogate ConvertToSurrogate() => new EntitySurrogate(this);

        // Drawing hooks: the stand-in draws nothing.
        protected internal virtual void SetShader(DrawParams data) { }
        protected internal virtual void DrawForShadow(RenderParams data) { }
        protected internal virtual void DrawForDepthPass(DrawParams data) { }
        protected internal virtual void DrawSilhouettes(DrawSilhouettesParams data) { }
        protected internal virtual void DrawForSelection(DrawForSelectionParams data) { }
        protected internal virtual void DrawSelected(DrawParams data) { }
        protected internal virtual void DrawFlatSelected(DrawParams data) { }
        protected internal virtual void DrawFlat(DrawParams data) { }
        protected internal virtual void Draw(DrawParams data) { }
        protected internal virtual void Render(RenderParams data) { }

        /// <summary>Segments of the entity's outline, used by the file writers.</summary>
        internal virtual IEnumerable<Point3D[]> Edges()
        {
            if (facets.Count > 0)
            {
                // Feature edges only: an edge between two triangles of the same plane is left out.
                string Key(Point3D p) => Math.Round(p.X, 4) + ";" + Math.Round(p.Y, 4) + ";" + Math.Round(p.Z, 4);
                var edges = new Dictionary<string, (Point3D a, Point3D b, List<Vector3D> normals)>();
                foreach (var t in facets)
                {
                    var n = Vector3D.Cross(_vertices[t.V2] - _vertices[t.V1], _vertices[t.V3] - _vertices[t.V1]).AsNormalized;
                    foreach (var (a, b) in new[] { (t.V1, t.V2), (t.V2, t.V3), (t.V3, t.V1) })
                    {
                        string ka = Key(_vertices[a]), kb = Key(_vertices[b]);
                        string k = string.CompareOrdinal(ka, kb) < 0 ? ka + "|" + kb : kb + "|" + ka;
                        if (!edges.TryGetValue(k, out var e)) edges[k] = e = (_vertices[a], _vertices[b], new List<Vector3D>());
                        e.normals.Add(n);
                    }
                }
                foreach (var e in edges.Values)
                    if (e.normals.Count != 2 || Vector3D.Dot(e.normals[0], e.normals[1]) < 0.9998)
                        yield return new[] { e.a, e.b };
            }
            else if (_vertices != null)
                for (int i = 0; i + 1 < _vertices.Length; i++) yield return new[] { _vertices[i], _vertices[i + 1] };
        }
    }

    /// <summary>Serialisation surrogate of an entity (the stand-in keeps the entity itself).</summary>
    public class EntitySurrogate
    {
        public Entity Source;
        public Point3D[] Vertices;
        public EntitySurrogate(Entity e) { Source = e; Vertices = e?._vertices; }
    }

    /// <summary>Shared by Mesh, Solid and Brep: closed triangle sets built from simple shapes.</summary>
    internal static class Shapes
    {
        internal static void Box(Entity e, double w, double d, double h)
        {
            e._vertices = new[]
            {
                new Point3D(0,0,0), new Point3D(w,0,0), new Point3D(w,d,0), new Point3D(0,d,0),
                new Point3D(0,0,h), new Point3D(w,0,h), new Point3D(w,d,h), new Point3D(0,d,h),
            };
            int[] q = { 0,3,2,1,  4,5,6,7,  0,1,5,4,  1,2,6,5,  2,3,7,6,  3,0,4,7 };
            e.facets = new List<IndexTriangle>();
            for (int f = 0; f < 6; f++)
            {
                e.facets.Add(new IndexTriangle(q[f * 4], q[f * 4 + 1], q[f * 4 + 2]));
                e.facets.Add(new IndexTriangle(q[f * 4], q[f * 4 + 2], q[f * 4 + 3]));
            }
        }

        /// <summary>Frustum along +Z from z0 to z1 with radii r0 and r1 (r1 = 0 gives a cone).</summary>
        internal static void Frustum(List<Point3D> v, List<IndexTriangle> t, double r0, double r1, double z0, double z1, int slices)
        {
            if (slices < 3) slices = 3;
            int b = v.Count;
            v.Add(new Point3D(0, 0, z0)); v.Add(new Point3D(0, 0, z1));
            for (int i = 0; i < slices; i++)
            {
                double a = 2 * Math.PI * i / slices;
                v.Add(new Point3D(r0 * Math.Cos(a), r0 * Math.Sin(a), z0));
                v.Add(new Point3D(r1 * Math.Cos(a), r1 * Math.Sin(a), z1));
            }
            for (int i = 0; i < slices; i++)
            {
                int j = (i + 1) % slices;
                int b0 = b + 2 + 2 * i, t0 = b0 + 1, b1 = b + 2 + 2 * j, t1 = b1 + 1;
                t.Add(new IndexTriangle(b, b1, b0));
                t.Add(new IndexTriangle(b + 1, t0, t1));
                t.Add(new IndexTriangle(b0, b1, t1));
                t.Add(new IndexTriangle(b0, t1, t0));
            }
        }

        /// <summary>Prism of a closed outline (on a plane) along a direction, caps by ear clipping; faces point outwards.</summary>
        internal static void Extrude(Entity e, IList<Point3D> outline, Plane plane, Vector3D dir)
        {
            var pts = outline.ToList();
            if (pts.Count > 1 && pts[0].DistanceTo(pts[pts.Count - 1]) < 1e-9) pts.RemoveAt(pts.Count - 1);
            bool along = Vector3D.Dot(dir, plane.AxisZ) >= 0;
            double area = 0;
            var uv0 = pts.Select(p => plane.Project(p)).ToList();
            for (int i = 0; i < uv0.Count; i++) { var a = uv0[i]; var b = uv0[(i + 1) % uv0.Count]; area += a.X * b.Y - b.X * a.Y; }
            // The outline runs counter-clockwise seen against the extrusion direction.
            if ((area < 0) == along) pts.Reverse();
            int n = pts.Count;
            var v = new List<Point3D>(pts.Select(p => (Point3D)p.Clone()));
            v.AddRange(pts.Select(p => p + dir));
            var t = new List<IndexTriangle>();
            var uv = pts.Select(p => plane.Project(p)).ToList();
            foreach (var tri in EarClip(uv))
            {
                // EarClip gives counter-clockwise triangles about the plane normal.
                if (along) { t.Add(new IndexTriangle(tri[0], tri[2], tri[1])); t.Add(new IndexTriangle(tri[0] + n, tri[1] + n, tri[2] + n)); }
                else { t.Add(new IndexTriangle(tri[0], tri[1], tri[2])); t.Add(new IndexTriangle(tri[0] + n, tri[2] + n, tri[1] + n)); }
            }
            for (int i = 0; i < n; i++)
            {
                int j = (i + 1) % n;
                t.Add(new IndexTriangle(i, j, j + n));
                t.Add(new IndexTriangle(i, j + n, i + n));
            }
            e._vertices = v.ToArray(); e.facets = t;
        }

        /// <summary>Triangles of a simple polygon, as index triples (counter-clockwise output).</summary>
        internal static List<int[]> EarClip(IList<Point2D> poly)
        {
            var result = new List<int[]>();
            var idx = Enumerable.Range(0, poly.Count).ToList();
            double area = 0;
            for (int i = 0; i < poly.Count; i++) { var a = poly[i]; var b = poly[(i + 1) % poly.Count]; area += a.X * b.Y - b.X * a.Y; }
            if (area < 0) idx.Reverse();
            int guard = 0;
            while (idx.Count > 3 && guard++ < 10000)
            {
                bool clipped = false;
                for (int i = 0; i < idx.Count; i++)
                {
                    int i0 = idx[(i + idx.Count - 1) % idx.Count], i1 = idx[i], i2 = idx[(i + 1) % idx.Count];
                    Point2D a = poly[i0], b = poly[i1], c = poly[i2];
                    double cross = (b.X - a.X) * (c.Y - a.Y) - (b.Y - a.Y) * (c.X - a.X);
                    if (cross <= 0) continue;
                    bool inside = false;
                    foreach (int k in idx)
                    {
                        if (k == i0 || k == i1 || k == i2) continue;
                        if (InTriangle(poly[k], a, b, c)) { inside = true; break; }
                    }
                    if (inside) continue;
                    result.Add(new[] { i0, i1, i2 }); idx.RemoveAt(i); clipped = true; break;
                }
                if (!clipped) break;
            }
            if (idx.Count == 3) result.Add(new[] { idx[0], idx[1], idx[2] });
            return result;
        }

        static bool InTriangle(Point2D p, Point2D a, Point2D b, Point2D c)
        {
            double d1 = (p.X - b.X) * (a.Y - b.Y) - (a.X - b.X) * (p.Y - b.Y);
            double d2 = (p.X - c.X) * (b.Y - c.Y) - (b.X - c.X) * (p.Y - c.Y);
            double d3 = (p.X - a.X) * (c.Y - a.Y) - (c.X - a.X) * (p.Y - a.Y);
            bool neg = d1 < 0 || d2 < 0 || d3 < 0, pos = d1 > 0 || d2 > 0 || d3 > 0;
            return !(neg && pos);
        }
    }

    [Serializable]
    public class Mesh : Entity
    {
        public enum natureType { Plain, Smooth, RichPlain, RichSmooth, Flat, Plastic, ColorPlain, MulticolorPlain, ColorSmooth, MulticolorSmooth, RuledGlossy, Watertight, Shaded, RoughShaded }
        public enum edgeStyleType { None, Free, Sharp, BoundingBox, Sheared, TriangleEdge, TrianglesEdges, SilhouetteOnly, HideEdges, AllEdges, NoEdge, ProfileEdges }

        public natureType MeshNature;
        public edgeStyleType EdgeStyle = edgeStyleType.Sharp;

        public Mesh() : base(entityNatureType.Polygon) { }
        public Mesh(natureType nature) : this() { MeshNature = nature; }
        public Mesh(IList<Point3D> vertices, IList<IndexTriangle> triangles) : this()
        {
            _vertices = vertices.ToArray(); facets = triangles.ToList();
        }
        public Mesh(IList<Point3D> vertices, IList<IndexTriangle> triangles, natureType nature) : this(vertices, triangles) { MeshNature = nature; }

        public IndexTriangle[] Triangles { get => facets.ToArray(); set => facets = value.ToList(); }

        public static Mesh CreateBox(double width, double depth, double height) => CreateBox(width, depth, height, natureType.Plain, edgeStyleType.Sharp);
        public static Mesh CreateBox(double width, double depth, double height, natureType nature) => CreateBox(width, depth, height, nature, edgeStyleType.Sharp);
        /// <summary>Box from the origin to (width, depth, height).</summary>
        public static Mesh CreateBox(double width, double depth, double height, natureType nature, edgeStyleType edgeStyle)
        {
            var m = new Mesh(nature) { EdgeStyle = edgeStyle };
            Shapes.Box(m, width, depth, height);
            return m;
        }
        public static Mesh CreateCylinder(double radius, double height) => CreateCylinder(radius, height, 16, natureType.Plain);
        public static Mesh CreateCylinder(double radius, double height, int slices) => CreateCylinder(radius, height, slices, natureType.Plain);
        /// <summary>Cylinder on the XY plane centred at the origin, from z = 0 to z = height.</summary>
        public static Mesh CreateCylinder(double radius, double height, int slices, natureType nature)
        {
            var m = new Mesh(nature); var v = new List<Point3D>(); var t = new List<IndexTriangle>();
            Shapes.Frustum(v, t, radius, radius, 0, height, slices);
            m._vertices = v.ToArray(); m.facets = t; return m;
        }

        /// <summary>Arrow along +Z: a shaft from the origin, then a cone ending at shaftLength + headLength.</summary>
        public static Mesh CreateArrow(double shaftRadius, double shaftLength, double headRadius, double headLength, int slices = 16, natureType nature = natureType.Plain, edgeStyleType edgeStyle = edgeStyleType.None)
        {
            var m = new Mesh(nature) { EdgeStyle = edgeStyle }; var v = new List<Point3D>(); var t = new List<IndexTriangle>();
            Shapes.Frustum(v, t, shaftRadius, shaftRadius, 0, shaftLength, slices);
            Shapes.Frustum(v, t, headRadius, 0, shaftLength, shaftLength + headLength, slices);
            m._vertices = v.ToArray(); m.facets = t; return m;
        }
        /// <summary>Cylinder of the radius from one point to another.</summary>
        public static Mesh CreateCylinder(double radius, Point3D from, Point3D to, int slices = 16, natureType nature = natureType.Plain, edgeStyleType edgeStyle = edgeStyleType.Sharp)
        {
            var axis = to - from;
            var m = CreateCylinder(radius, axis.Length, slices, nature); m.EdgeStyle = edgeStyle;
            m.TransformBy(AxisFrame(from, axis));
            return m;
        }
        /// <summary>Arrow from a point along a direction (shaft radius and length, head radius and length).</summary>
        public static Mesh CreateArrow(Point3D start, Vector3D direction, double shaftRadius, double shaftLength, double headRadius, double headLength,
            int slices = 16, natureType nature = natureType.Plain, edgeStyleType edgeStyle = edgeStyleType.None)
        {
            var m = CreateArrow(shaftRadius, shaftLength, headRadius, headLength, slices, nature); m.EdgeStyle = edgeStyle;
            m.TransformBy(AxisFrame(start, direction));
            return m;
        }
        /// <summary>Maps +Z onto the direction and the origin onto the point.</summary>
        static Transformation AxisFrame(Point3D origin, Vector3D direction)
        {
            var z = direction.AsNormalized;
            var x = Math.Abs(z.Z) < 0.9 ? Vector3D.Cross(Vector3D.AxisZ, z).AsNormalized : Vector3D.Cross(z, Vector3D.AxisY).AsNormalized;
            var y = Vector3D.Cross(z, x);
            return new Transformation(origin, x, y, z);
        }
        public static Mesh CreateSphere(double radius, int slices, int stacks) => CreateSphere(radius, slices, stacks, natureType.Plain);
        public static Mesh CreateSphere(double radius, int slices, int stacks, natureType nature)
        {
            if (slices < 3) slices = 3; if (stacks < 2) stacks = 2;
            var v = new List<Point3D>(); var t = new List<IndexTriangle>();
            for (int i = 0; i <= stacks; i++)
            {
                double phi = Math.PI * i / stacks;
                for (int j = 0; j < slices; j++)
                {
                    double th = 2 * Math.PI * j / slices;
                    v.Add(new Point3D(radius * Math.Sin(phi) * Math.Cos(th), radius * Math.Sin(phi) * Math.Sin(th), radius * Math.Cos(phi)));
                }
            }
            for (int i = 0; i < stacks; i++)
                for (int j = 0; j < slices; j++)
                {
                    int a = i * slices + j, b = i * slices + (j + 1) % slices, c = a + slices, d = b + slices;
                    t.Add(new IndexTriangle(a, c, b)); t.Add(new IndexTriangle(b, c, d));
                }
            return new Mesh(v, t, nature);
        }

        public Solid ConvertToSolid() { var s = new Solid(); s.CopyFrom(this); return s; }
        public void ApplyMaterial(string materialName, textureMappingType mapping = textureMappingType.Cubic, double scaleU = 1, double scaleV = 1) { MaterialName = materialName; }
        /// <summary>Appends the other mesh's triangles (the flags of the original call have no effect here).</summary>
        public void MergeWith(Mesh other, bool weldVertices = false, bool keepOtherEdges = false)
        {
            int off = _vertices.Length;
            _vertices = _vertices.Concat(other._vertices.Select(p => (Point3D)p.Clone())).ToArray();
            facets.AddRange(other.facets.Select(t => new IndexTriangle(t.V1 + off, t.V2 + off, t.V3 + off)));
            UpdateBox();
        }
    }

    [Serializable]
    public class Solid : Entity
    {
        public Solid() : base(entityNatureType.Volume) { }
        public static Solid CreateBox(double width, double depth, double height)
        {
            var s = new Solid(); Shapes.Box(s, width, depth, height); return s;
        }
        public Mesh ConvertToMesh() { var m = new Mesh(); m.CopyFrom(this); return m; }
        public Mesh ConvertToMesh(double tol, Mesh.natureType nature) { var m = ConvertToMesh(); m.MeshNature = nature; return m; }
        public void ApplyMaterial(string materialName, textureMappingType mapping = textureMappingType.Cubic, double scaleU = 1, double scaleV = 1) { MaterialName = materialName; }
        /// <summary>Unites the solid with the region extruded along the vector.</summary>
        public void ExtrudeAdd(Region region, Vector3D amount, double tol) { Csg.Unite(this, region.ExtrudeAsMesh(amount, tol, Mesh.natureType.Plain)); UpdateBox(); }
        /// <summary>Removes the region extruded along the vector from the solid.</summary>
        public void ExtrudeRemove(Region region, Vector3D amount, double tol, bool throughAll = false) { Csg.Subtract(this, region.ExtrudeAsMesh(amount, tol, Mesh.natureType.Plain)); UpdateBox(); }
        public void ExtrudeRemove(Region region, double amount, double tol = 0.1) => ExtrudeRemove(region, region.Plane.AxisZ * amount, tol);
    }

    /// <summary>Boundary representation; the stand-in keeps its faces as triangles.</summary>
    [Serializable]
    public class Brep : Entity
    {
        public Brep() : base(entityNatureType.Volume) { }
        public static Brep CreateBox(double width, double depth, double height, double tol = 0.001)
        {
            var b = new Brep(); Shapes.Box(b, width, depth, height); return b;
        }
        public void ApplyMaterial(string materialName, textureMappingType mapping = textureMappingType.Cubic, double scaleU = 1, double scaleV = 1) { MaterialName = materialName; }
        /// <summary>Removes the region extruded along the vector from the body.</summary>
        public void ExtrudeRemove(Region region, Vector3D amount, double tol, bool throughAll = false) { Csg.Subtract(this, region.ExtrudeAsMesh(amount, tol, Mesh.natureType.Plain)); UpdateBox(); }
        public void ExtrudeRemove(Region region, double amount, double tol = 0.1) => ExtrudeRemove(region, region.Plane.AxisZ * amount, tol);
        public static Brep CreateCylinder(double radius, double height) => CreateCylinder(radius, height, 32);
        public static Brep CreateCylinder(double radius, double height, int slices)
        {
            var b = new Brep(); var v = new List<Point3D>(); var t = new List<IndexTriangle>();
            Shapes.Frustum(v, t, radius, radius, 0, height, slices);
            b._vertices = v.ToArray(); b.facets = t; return b;
        }
        /// <summary>Boolean difference: the body minus the tool, as one body.</summary>
        public static Brep[] Difference(Brep body, Brep tool)
        {
            var r = (Brep)body.Clone();
            Csg.Subtract(r, tool); r.UpdateBox();
            return new[] { r };
        }
        public static Brep Loft(IList<ICurve> sections)
        {
            var b = new Brep();
            var pts = new List<Point3D>();
            foreach (var c in sections) pts.AddRange(((Entity)c)._vertices);
            b._vertices = pts.ToArray();
            return b;
        }
        public Mesh ConvertToMesh() { var m = new Mesh(); m.CopyFrom(this); return m; }
        public Mesh ConvertToMesh(double tol, Mesh.natureType nature) { var m = ConvertToMesh(); m.MeshNature = nature; return m; }
        public Solid ConvertToSolid() { var s = new Solid(); s.CopyFrom(this); return s; }
    }

    public interface ICurve
    {
        Point3D StartPoint { get; }
        Point3D EndPoint { get; }
        double Length();
        Point3D[] GetPointsByLength(double step);
        void TransformBy(Transformation xform);
        void Translate(double dx, double dy, double dz);
        Vector3D StartTangent { get; }
        Vector3D EndTangent { get; }
        void Reverse();
        ICurve Offset(double amount, Vector3D planeNormal, double tol = 0.1, bool extendEnds = false);
        Point3D[] IntersectWith(ICurve other);
    }

    /// <summary>Base of the stand-in curves: vertices are the curve's tessellation.</summary>
    [Serializable]
    public abstract class CurveEntity : Entity, ICurve
    {
        protected CurveEntity() : base(entityNatureType.Wire) { }
        public virtual Point3D StartPoint => _vertices[0];
        public virtual Point3D EndPoint => _vertices[_vertices.Length - 1];
        public virtual double Length() { double l = 0; for (int i = 1; i < _vertices.Length; i++) l += _vertices[i - 1].DistanceTo(_vertices[i]); return l; }
        public Point3D[] GetPointsByLength(double step)
        {
            var r = new List<Point3D> { (Point3D)_vertices[0].Clone() };
            for (int i = 1; i < _vertices.Length; i++)
            {
                var a = _vertices[i - 1]; var b = _vertices[i]; double l = a.DistanceTo(b);
                int n = step > 0 ? Math.Max(1, (int)Math.Ceiling(l / step)) : 1;
                for (int k = 1; k <= n; k++) r.Add(a + (b - a) * ((double)k / n));
            }
            return r.ToArray();
        }
        void ICurve.Translate(double dx, double dy, double dz) => Translate(dx, dy, dz);
        public Vector3D StartTangent => (_vertices[1] - _vertices[0]).AsNormalized;
        public Vector3D EndTangent => (_vertices[_vertices.Length - 1] - _vertices[_vertices.Length - 2]).AsNormalized;
        public virtual void Reverse() { Array.Reverse(_vertices); }
        /// <summary>Moves each vertex sideways (tangent x normal) by the amount; ends keep the end tangents.</summary>
        public virtual ICurve Offset(double amount, Vector3D planeNormal, double tol = 0.1, bool extendEnds = false)
        {
            var c = (CurveEntity)Clone(); int n = _vertices.Length;
            for (int i = 0; i < n; i++)
            {
                var t = i == 0 ? _vertices[1] - _vertices[0] : i == n - 1 ? _vertices[n - 1] - _vertices[n - 2] : (_vertices[i + 1] - _vertices[i - 1]);
                var side = Vector3D.Cross(t, planeNormal).AsNormalized;
                c._vertices[i] = _vertices[i] + side * amount;
            }
            c.AfterOffset(amount, planeNormal); c.UpdateBox();
            return c;
        }
        internal virtual void AfterOffset(double amount, Vector3D planeNormal) { }
        /// <summary>Points where the two polylines cross (in 3D, within 1e-6).</summary>
        public Point3D[] IntersectWith(ICurve other)
        {
            var r = new List<Point3D>(); var o = ((Entity)other)._vertices;
            for (int i = 1; i < _vertices.Length; i++)
                for (int j = 1; j < o.Length; j++)
                {
                    var p = SegmentIntersection(_vertices[i - 1], _vertices[i], o[j - 1], o[j]);
                    if (p != null && !r.Any(q => q.DistanceTo(p) < 1e-6)) r.Add(p);
                }
            return r.ToArray();
        }
        static Point3D SegmentIntersection(Point3D p1, Point3D p2, Point3D q1, Point3D q2)
        {
            var d1 = p2 - p1; var d2 = q2 - q1; var w = p1 - q1;
            double a = Vector3D.Dot(d1, d1), b = Vector3D.Dot(d1, d2), c = Vector3D.Dot(d2, d2), d = Vector3D.Dot(d1, w), e = Vector3D.Dot(d2, w);
            double den = a * c - b * b; if (Math.Abs(den) < 1e-12) return null;
            double s = (b * e - c * d) / den, t = (a * e - b * d) / den;
            if (s < -1e-9 || s > 1 + 1e-9 || t < -1e-9 || t > 1 + 1e-9) return null;
            var pa = p1 + d1 * s; var pb = q1 + d2 * t;
            return pa.DistanceTo(pb) < 1e-6 ? pa : null;
        }
    }

    [Serializable]
    public class Line : CurveEntity
    {
        public Line(Point3D start, Point3D end) { _vertices = new[] { (Point3D)start.Clone(), (Point3D)end.Clone() }; }
        public Line(double x1, double y1, double x2, double y2) : this(new Point3D(x1, y1, 0), new Point3D(x2, y2, 0)) { }
        public Line(double x1, double y1, double z1, double x2, double y2, double z2) : this(new Point3D(x1, y1, z1), new Point3D(x2, y2, z2)) { }
        public Line(Plane plane, Point2D start, Point2D end) : this(plane.PointAt(start), plane.PointAt(end)) { }
        public new Point3D StartPoint { get => _vertices[0]; set => _vertices[0] = value; }
        public new Point3D EndPoint { get => _vertices[1]; set => _vertices[1] = value; }
        public Vector3D Direction => (_vertices[1] - _vertices[0]).AsNormalized;
        public Point3D MidPoint => Point3D.MidPoint(_vertices[0], _vertices[1]);
    }

    /// <summary>Open or closed polyline through its vertices.</summary>
    [Serializable]
    public class LinearPath : CurveEntity
    {
        public LinearPath(params Point3D[] points) { _vertices = points.Select(p => (Point3D)p.Clone()).ToArray(); }
        public LinearPath(IList<Point3D> points) : this(points.ToArray()) { }
    }

    [Serializable]
    public class Point : Entity
    {
        public Point(Point3D p) : base(entityNatureType.Wire) { _vertices = new[] { (Point3D)p.Clone() }; }
        public Point(double x, double y, double z = 0) : this(new Point3D(x, y, z)) { }
        public Point3D Position => _vertices[0];
    }

    /// <summary>Circle on a plane, tessellated into its vertices.</summary>
    [Serializable]
    public class Circle : CurveEntity
    {
        public Plane Plane;
        public double Radius;
        protected const int Segments = 64;
        public Circle(Plane plane, Point3D center, double radius)
        {
            Plane = new Plane(center, plane.AxisX, plane.AxisY); Radius = radius; Tessellate();
        }
        public Circle(Plane plane, double radius) : this(plane, plane.Origin, radius) { }
        public Circle(Point3D center, double radius) : this(Plane.XY, center, radius) { }
        public Circle(double x, double y, double z, double radius) : this(new Point3D(x, y, z), radius) { }
        public Point3D Center => Plane.Origin;
        public double Diameter => Radius * 2;
        protected virtual void Tessellate()
        {
            var p = new Point3D[Segments + 1];
            for (int i = 0; i <= Segments; i++) { double a = 2 * Math.PI * i / Segments; p[i] = Plane.PointAt(Radius * Math.Cos(a), Radius * Math.Sin(a)); }
            _vertices = p;
        }
        public override double Length() => 2 * Math.PI * Radius;
        internal override void AfterOffset(double amount, Vector3D planeNormal) { Radius = _vertices[0].DistanceTo(Center); }
        public override void TransformBy(Transformation xform)
        {
            var edge = xform * Plane.PointAt(Radius, 0);
            Plane.TransformBy(xform);
            Radius = edge.DistanceTo(Plane.Origin);
            base.TransformBy(xform);
        }
        public override object Clone() { var c = (Circle)base.Clone(); c.Plane = (Plane)Plane.Clone(); return c; }
    }

    /// <summary>Arc on a plane from StartAngle to EndAngle (radians, counter-clockwise).</summary>
    [Serializable]
    public class Arc : Circle
    {
        public double StartAngle, EndAngle;
        public Arc(Plane plane, Point3D center, double radius, double startAngle, double endAngle) : base(plane, center, radius)
        {
            StartAngle = startAngle; EndAngle = endAngle; Tessellate();
        }
        public Arc(Point3D center, double radius, double startAngle, double endAngle) : this(Plane.XY, center, radius, startAngle, endAngle) { }
        public Arc(double x, double y, double z, double radius, double startAngle, double endAngle) : this(new Point3D(x, y, z), radius, startAngle, endAngle) { }
        /// <summary>Arc from p1 through p2 to p3. The plane's normal makes p1, p2, p3 run counter-clockwise.</summary>
        public Arc(Point3D p1, Point3D p2, Point3D p3) : base(new Plane(p1, p2, p3), CircleCenter(p1, p2, p3), CircleCenter(p1, p2, p3).DistanceTo(p1))
        {
            double a1 = AngleOf(p1), a3 = AngleOf(p3), sweep = a3 - a1;
            while (sweep <= 0) sweep += 2 * Math.PI;
            StartAngle = a1; EndAngle = a1 + sweep;
            Tessellate();
        }
        /// <summary>Three-point arc; the flag of the original call is kept for the callers and has no effect.</summary>
        public Arc(Point3D p1, Point3D p2, Point3D p3, bool flag) : this(p1, p2, p3) { }
        double AngleOf(Point3D p) { var q = Plane.Project(p); return Math.Atan2(q.Y, q.X); }
        static Point3D CircleCenter(Point3D a, Point3D b, Point3D c)
        {
            var ab = b - a; var ac = c - a; var n = Vector3D.Cross(ab, ac); double d = 2 * Vector3D.Dot(n, n);
            if (d == 0) return Point3D.MidPoint(a, c);
            var v = (Vector3D.Cross(n, ab) * Vector3D.Dot(ac, ac) + Vector3D.Cross(ac, n) * Vector3D.Dot(ab, ab)) / d;
            return a + v;
        }
        public double Domain => EndAngle - StartAngle;
        public Point3D MidPoint { get { double a = (StartAngle + EndAngle) / 2; return Plane.PointAt(Radius * Math.Cos(a), Radius * Math.Sin(a)); } }
        protected override void Tessellate()
        {
            if (EndAngle == 0 && StartAngle == 0) { base.Tessellate(); return; }
            var p = new Point3D[Segments + 1]; double span = EndAngle - StartAngle;
            for (int i = 0; i <= Segments; i++) { double a = StartAngle + span * i / Segments; p[i] = Plane.PointAt(Radius * Math.Cos(a), Radius * Math.Sin(a)); }
            _vertices = p;
        }
        public override double Length() => Radius * Math.Abs(EndAngle - StartAngle);
    }

    /// <summary>Chain of curves joined end to start.</summary>
    [Serializable]
    public class CompositeCurve : CurveEntity
    {
        public List<ICurve> CurveList = new List<ICurve>();
        public CompositeCurve(IEnumerable<ICurve> curves) { CurveList = curves.ToList(); Rebuild(); }
        public CompositeCurve(IEnumerable<Entity> curves) : this(curves.Cast<ICurve>()) { }
        public CompositeCurve(IEnumerable<Line> curves) : this(curves.Cast<ICurve>()) { }
        public CompositeCurve(params ICurve[] curves) : this((IEnumerable<ICurve>)curves) { }
        public CompositeCurve(ICurve curve1, ICurve curve2, bool sort) : this(new[] { curve1, curve2 }) { }
        internal void Rebuild()
        {
            var pts = new List<Point3D>();
            foreach (var c in CurveList)
            {
                var v = ((Entity)c)._vertices;
                foreach (var p in v) if (pts.Count == 0 || pts[pts.Count - 1].DistanceTo(p) > 1e-9) pts.Add(p);
            }
            _vertices = pts.ToArray();
        }
        public override void TransformBy(Transformation xform)
        {
            foreach (var c in CurveList) c.TransformBy(xform);
            Rebuild(); UpdateBox();
        }
        public override object Clone()
        {
            var c = (CompositeCurve)MemberwiseClone(); c.CopyFrom(this);
            c.CurveList = CurveList.Select(x => (ICurve)((Entity)x).Clone()).ToList(); c.Rebuild(); return c;
        }
        public override void Reverse() { CurveList.Reverse(); foreach (var c in CurveList) c.Reverse(); Rebuild(); }
        public bool IsClosed => _vertices.Length > 2 && _vertices[0].DistanceTo(_vertices[_vertices.Length - 1]) < 1e-6;
    }

    /// <summary>Planar region bounded by closed contours (the first one is the outer boundary).</summary>
    [Serializable]
    public class Region : Entity
    {
        public List<ICurve> ContourList = new List<ICurve>();
        public Plane Plane;
        public Region(params ICurve[] contours) : base(entityNatureType.Surface) { Init(contours); }
        public Region(IEnumerable<ICurve> contours) : base(entityNatureType.Surface) { Init(contours); }
        public Region(ICurve contour, Plane plane) : base(entityNatureType.Surface) { Init(new[] { contour }); Plane = (Plane)plane.Clone(); }
        public Region(ICurve contour, Plane plane, bool checkOrientation) : this(contour, plane) { }
        public Region(IEnumerable<ICurve> contours, Plane plane, bool checkOrientation) : base(entityNatureType.Surface) { Init(contours); Plane = (Plane)plane.Clone(); Rebuild(); }
        void Init(IEnumerable<ICurve> contours)
        {
            ContourList = contours.ToList();
            var outer = ((Entity)ContourList[0])._vertices;
            Plane = PlaneOf(outer);
            Rebuild();
        }
        static Plane PlaneOf(Point3D[] p)
        {
            // Newell's method for the polygon normal.
            var n = new Vector3D();
            for (int i = 0; i < p.Length; i++)
            {
                var a = p[i]; var b = p[(i + 1) % p.Length];
                n.X += (a.Y - b.Y) * (a.Z + b.Z); n.Y += (a.Z - b.Z) * (a.X + b.X); n.Z += (a.X - b.X) * (a.Y + b.Y);
            }
            if (n.Length < 1e-12) n = Vector3D.AxisZ;
            return new Plane(p.Length > 0 ? p[0] : Point3D.Origin, n);
        }
        void Rebuild()
        {
            _vertices = ContourList.SelectMany(c => ((Entity)c)._vertices).ToArray();
            facets = new List<IndexTriangle>();
            var outer = ((Entity)ContourList[0])._vertices.ToList();
            if (outer.Count > 1 && outer[0].DistanceTo(outer[outer.Count - 1]) < 1e-9) outer.RemoveAt(outer.Count - 1);
            foreach (var tri in Shapes.EarClip(outer.Select(q => Plane.Project(q)).ToList()))
                facets.Add(new IndexTriangle(tri[0], tri[1], tri[2]));
        }
        Point3D[] Outline => ((Entity)ContourList[0])._vertices;

        public Mesh ExtrudeAsMesh(Vector3D amount, double tol, Mesh.natureType nature)
        {
            var m = new Mesh(nature); Shapes.Extrude(m, Outline, Plane, amount); CopyLook(m); return m;
        }
        public Mesh ExtrudeAsMesh(double amount, double tol, Mesh.natureType nature) => ExtrudeAsMesh(Plane.AxisZ * amount, tol, nature);
        public Brep ExtrudeAsBrep(Vector3D amount, double tol = 0.1, double angularTol = 0.001)
        {
            var b = new Brep(); Shapes.Extrude(b, Outline, Plane, amount); CopyLook(b); return b;
        }
        public Brep ExtrudeAsBrep(double amount, double tol = 0.1, double angularTol = 0.001) => ExtrudeAsBrep(Plane.AxisZ * amount, tol, angularTol);
        public Solid ExtrudeAsSolid(Vector3D amount, double tol)
        {
            var s = new Solid(); Shapes.Extrude(s, Outline, Plane, amount); CopyLook(s); return s;
        }
        public Solid ExtrudeAsSolid(double amount, double tol) => ExtrudeAsSolid(Plane.AxisZ * amount, tol);
        /// <summary>The flat face of the region as triangles.</summary>
        public Mesh ConvertToMesh(double tol, Mesh.natureType nature)
        {
            var outer = Outline.ToList();
            if (outer.Count > 1 && outer[0].DistanceTo(outer[outer.Count - 1]) < 1e-9) outer.RemoveAt(outer.Count - 1);
            var m = new Mesh(nature) { _vertices = outer.Select(p => (Point3D)p.Clone()).ToArray() };
            foreach (var tri in Shapes.EarClip(outer.Select(q => Plane.Project(q)).ToList())) m.facets.Add(new IndexTriangle(tri[0], tri[1], tri[2]));
            CopyLook(m); return m;
        }
        public Mesh ConvertToMesh() => ConvertToMesh(0.1, Mesh.natureType.Plain);
        void CopyLook(Entity e) { e.Color = Color; e.ColorMethod = ColorMethod; e.LayerName = LayerName; e.MaterialName = MaterialName; }
        public override void TransformBy(Transformation xform)
        {
            foreach (var c in ContourList) c.TransformBy(xform);
            Plane.TransformBy(xform);
            Rebuild(); UpdateBox();
        }
        public override object Clone()
        {
            var r = (Region)MemberwiseClone(); r.CopyFrom(this);
            r.ContourList = ContourList.Select(x => (ICurve)((Entity)x).Clone()).ToList(); r.Plane = (Plane)Plane.Clone(); return r;
        }
        internal override IEnumerable<Point3D[]> Edges()
        {
            foreach (var c in ContourList) foreach (var s in ((Entity)c).Edges()) yield return s;
        }
    }

    /// <summary>Single-line text at an insertion point on a plane.</summary>
    [Serializable]
    public class Text : Entity
    {
        public string TextString;
        public double Height;
        public Plane Plane;
        public string StyleName;
        public Text(Plane plane, Point3D insertionPoint, string text, double height)
            : base(entityNatureType.Text)
        {
            Plane = new Plane(insertionPoint, plane.AxisX, plane.AxisY); TextString = text; Height = height; Rebuild();
        }
        public Text(Point3D insertionPoint, string text, double height) : this(Plane.XY, insertionPoint, text, height) { }
        public Text(double x, double y, double z, string text, double height) : this(new Point3D(x, y, z), text, height) { }
        public Point3D InsertionPoint { get => Plane.Origin; set { Plane.Origin = (Point3D)value.Clone(); Rebuild(); } }
        /// <summary>Box corners of the text, taking 0.6 * height per character.</summary>
        void Rebuild()
        {
            double w = (TextString ?? "").Length * Height * 0.6;
            _vertices = new[] { Plane.PointAt(0, 0), Plane.PointAt(w, 0), Plane.PointAt(w, Height), Plane.PointAt(0, Height) };
        }
        public override void TransformBy(Transformation xform) { Plane.TransformBy(xform); base.TransformBy(xform); }
        public override object Clone() { var t = (Text)base.Clone(); t.Plane = (Plane)Plane.Clone(); return t; }
        internal override IEnumerable<Point3D[]> Edges() { yield break; }
    }

    /// <summary>Base of the dimensions: a plane and a text height.</summary>
    [Serializable]
    public class Dimension : Entity
    {
        public Plane Plane;
        public double TextHeight;
        public string TextOverride;
        public string TextPrefix = "", TextSuffix = "";
        public double ArrowheadSize;
        protected Dimension(Plane plane, double textHeight) : base(entityNatureType.Wire) { Plane = (Plane)plane.Clone(); TextHeight = textHeight; ArrowheadSize = textHeight; }
        public override void TransformBy(Transformation xform) { Plane.TransformBy(xform); base.TransformBy(xform); }
        public override object Clone() { var d = (Dimension)base.Clone(); d.Plane = (Plane)Plane.Clone(); return d; }
    }

    /// <summary>Angle between two lines, its arc through a point, on a plane.</summary>
    [Serializable]
    public class AngularDim : Dimension
    {
        public AngularDim(Plane plane, Line first, Line second, Point3D arcPoint, Point3D textPoint, double textHeight) : base(plane, textHeight)
        {
            _vertices = new[] { (Point3D)first.StartPoint.Clone(), (Point3D)first.EndPoint.Clone(), (Point3D)second.StartPoint.Clone(), (Point3D)second.EndPoint.Clone(), (Point3D)arcPoint.Clone(), (Point3D)textPoint.Clone() };
        }
        /// <summary>Angle between the two lines (radians).</summary>
        public double Value => Vector3D.AngleBetween(_vertices[1] - _vertices[0], _vertices[3] - _vertices[2]);
    }

    /// <summary>Linear dimension between two points, its line through a third point, on a plane.</summary>
    [Serializable]
    public class LinearDim : Dimension
    {
        public LinearDim(Plane plane, Point3D extLine1, Point3D extLine2, Point3D dimLinePosition, double textHeight)
            : base(plane, textHeight)
        {
            _vertices = new[] { (Point3D)extLine1.Clone(), (Point3D)extLine2.Clone(), (Point3D)dimLinePosition.Clone() };
        }
        public LinearDim(Plane plane, Point2D extLine1, Point2D extLine2, Point2D dimLinePosition, double textHeight)
            : this(plane, plane.PointAt(extLine1), plane.PointAt(extLine2), plane.PointAt(dimLinePosition), textHeight) { }
        public Point3D ExtLine1 => _vertices[0];
        public Point3D ExtLine2 => _vertices[1];
        /// <summary>Measured distance along the plane's X axis between the two points.</summary>
        public double Value => Math.Abs(Vector3D.Dot(_vertices[1] - _vertices[0], Plane.AxisX));
        public double Distance => Value;
        public string Text => TextOverride ?? (TextPrefix + Value.ToString("0.##", System.Globalization.CultureInfo.InvariantCulture) + TextSuffix);
        internal override IEnumerable<Point3D[]> Edges()
        {
            var p1 = _vertices[0]; var p2 = _vertices[1]; var pos = _vertices[2];
            double off = Vector3D.Dot(pos - p1, Plane.AxisY);
            var d1 = p1 + Plane.AxisY * off; var d2 = p2 + Plane.AxisY * Vector3D.Dot(pos - p2, Plane.AxisY);
            yield return new[] { p1, d1 }; yield return new[] { p2, d2 }; yield return new[] { d1, d2 };
        }
    }
}
