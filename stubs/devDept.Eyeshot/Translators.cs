// Stand-in for the devDept.Eyeshot.Translators part of the devDept.Eyeshot CAD control (not served by
// any registry): file readers and writers for DXF, STL, STEP and OBJ in each format's plainest
// valid form, built from the entities' geometry.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using devDept.Eyeshot.Entities;
using devDept.Geometry;

namespace devDept.Eyeshot.Translators
{
    /// <summary>Base of the readers: the entities read, added to a model with AddToScene.</summary>
    public abstract class ReadFileAsync : WorkUnit
    {
        public string FileName;
        public Entity[] Entities;
        protected ReadFileAsync(string fileName) { FileName = fileName; }
        public void AddToScene(Environment environment)
        {
            if (Entities == null) return;
            foreach (var e in Entities)
            {
                if (!environment.Layers.Contains(e.LayerName)) environment.Layers.Add(e.LayerName);
                environment.Entities.Add(e);
            }
        }
    }

    /// <summary>Reads DXF (ASCII): LINE, CIRCLE, ARC, POINT, TEXT, LWPOLYLINE and 3DFACE.</summary>
    public class ReadAutodesk : ReadFileAsync
    {
        public ReadAutodesk(string fileName) : base(fileName) { }
        public override void DoWork()
        {
            var lines = File.ReadAllLines(FileName);
            var pairs = new List<KeyValuePair<int, string>>();
            for (int i = 0; i + 1 < lines.Length; i += 2)
                if (int.TryParse(lines[i].Trim(), out int code)) pairs.Add(new KeyValuePair<int, string>(code, lines[i + 1].Trim()));
            var result = new List<Entity>();
            bool inEntities = false;
            for (int i = 0; i < pairs.Count; i++)
            {
                if (pairs[i].Key == 2 && pairs[i].Value == "ENTITIES") { inEntities = true; continue; }
                if (!inEntities || pairs[i].Key != 0) continue;
                if (pairs[i].Value == "ENDSEC") break;
                string type = pairs[i].Value;
                var g = new List<KeyValuePair<int, string>>();
                int j = i + 1;
                for (; j < pairs.Count && pairs[j].Key != 0; j++) g.Add(pairs[j]);
                var e = Build(type, g);
                if (e != null)
                {
                    e.LayerName = Str(g, 8) ?? "0";
                    result.Add(e);
                }
            }
            Entities = result.ToArray();
            Result = Entities;
        }
        static string Str(List<KeyValuePair<int, string>> g, int code) => g.Where(p => p.Key == code).Select(p => p.Value).FirstOrDefault();
        static double Num(List<KeyValuePair<int, string>> g, int code) { var s = Str(g, code); return s == null ? 0 : double.Parse(s, CultureInfo.InvariantCulture); }
        static Entity Build(string type, List<KeyValuePair<int, string>> g)
        {
            switch (type)
            {
                case "LINE": return new Line(Num(g, 10), Num(g, 20), Num(g, 30), Num(g, 11), Num(g, 21), Num(g, 31));
                case "CIRCLE": return new Circle(Num(g, 10), Num(g, 20), Num(g, 30), Num(g, 40));
                case "ARC":
                    return new Arc(Num(g, 10), Num(g, 20), Num(g, 30), Num(g, 40), Utility.DegToRad(Num(g, 50)), Utility.DegToRad(Num(g, 51) < Num(g, 50) ? Num(g, 51) + 360 : Num(g, 51)));
                case "POINT": return new Entities.Point(Num(g, 10), Num(g, 20), Num(g, 30));
                case "TEXT": return new Text(Num(g, 10), Num(g, 20), Num(g, 30), Str(g, 1) ?? "", Num(g, 40));
                case "LWPOLYLINE":
                    {
                        var xs = g.Where(p => p.Key == 10).Select(p => double.Parse(p.Value, CultureInfo.InvariantCulture)).ToList();
                        var ys = g.Where(p => p.Key == 20).Select(p => double.Parse(p.Value, CultureInfo.InvariantCulture)).ToList();
                        var pts = xs.Zip(ys, (x, y) => new Point3D(x, y, 0)).ToList();
                        if (((int)Num(g, 70) & 1) == 1 && pts.Count > 0) pts.Add(pts[0]);
                        var segs = new List<ICurve>();
                        for (int k = 1; k < pts.Count; k++) segs.Add(new Line(pts[k - 1], pts[k]));
                        return segs.Count == 0 ? null : new CompositeCurve(segs);
                    }
                case "3DFACE":
                    {
                        var p = new[] { new Point3D(Num(g, 10), Num(g, 20), Num(g, 30)), new Point3D(Num(g, 11), Num(g, 21), Num(g, 31)),
                                        new Point3D(Num(g, 12), Num(g, 22), Num(g, 32)), new Point3D(Num(g, 13), Num(g, 23), Num(g, 33)) };
                        var t = new List<IndexTriangle> { new IndexTriangle(0, 1, 2) };
                        if (!p[2].Equals(p[3])) t.Add(new IndexTriangle(0, 2, 3));
                        return new Mesh(p, t);
                    }
            }
            return null;
        }
    }

    /// <summary>
    /// Reads the control's own model file. The stand-in reads the entities of a file it wrote by .NET
    /// binary serialisation; any other file gives no entities.
    /// </summary>
    public class ReadFile : ReadFileAsync
    {
        public ReadFile(string fileName) : base(fileName) { }
        public override void DoWork()
        {
            Entities = null;
            try
            {
                using (var fs = File.OpenRead(FileName))
                    Entities = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter().Deserialize(fs) as Entity[];
            }
            catch (System.Runtime.Serialization.SerializationException) { Entities = null; }
            Result = Entities;
        }
    }

    /// <summary>Reads Wavefront OBJ vertices and faces (polygons fanned into triangles) into one mesh.</summary>
    public class ReadOBJ : ReadFileAsync
    {
        public ReadOBJ(string fileName) : base(fileName) { }
        public override void DoWork()
        {
            var v = new List<Point3D>(); var t = new List<IndexTriangle>();
            foreach (var raw in File.ReadLines(FileName))
            {
                var parts = raw.Trim().Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                if (parts.Length == 0) continue;
                if (parts[0] == "v" && parts.Length >= 4)
                    v.Add(new Point3D(double.Parse(parts[1], CultureInfo.InvariantCulture), double.Parse(parts[2], CultureInfo.InvariantCulture), double.Parse(parts[3], CultureInfo.InvariantCulture)));
                else if (parts[0] == "f" && parts.Length >= 4)
                {
                    var idx = parts.Skip(1).Select(s => { int k = int.Parse(s.Split('/')[0], CultureInfo.InvariantCulture); return k < 0 ? v.Count + k : k - 1; }).ToList();
                    for (int k = 1; k + 1 < idx.Count; k++) t.Add(new IndexTriangle(idx[0], idx[k], idx[k + 1]));
                }
            }
            Entities = v.Count == 0 ? new Entity[0] : new Entity[] { new Mesh(v, t) };
            Result = Entities;
        }
    }

    public class WriteAutodeskParams
    {
        public IList<Entity> Entities; public LayerKeyedCollection Layers;
        public WriteAutodesk.versionType Version = WriteAutodesk.versionType.R2013;
        public linearUnitsType Units = linearUnitsType.Millimeters;
        public WriteAutodeskParams(IList<Entity> entities, LayerKeyedCollection layers, object blocks, object lineTypes, object textStyles, object dimStyles,
            linearUnitsType units, bool explodeViews = false, object hatchPatterns = null, bool selectedOnly = false, double scale = 1, object materials = null)
        { Entities = entities; Layers = layers; Units = units; }
    }

    /// <summary>Writes the visible entities as an ASCII DXF (HEADER, TABLES with the layers, ENTITIES).</summary>
    public class WriteAutodesk : WorkUnit
    {
        public enum versionType { R12, DXF14, AutoCAD2000, R2007, R2010, AutoCAD2010, R2013, R2018, AutoCAD2018 }
        readonly WriteAutodeskParams p; readonly string fileName;
        public WriteAutodesk(WriteAutodeskParams writeParams, string fileName) { p = writeParams; this.fileName = fileName; }
        public override void DoWork()
        {
            var w = new DxfText();
            w.Begin(p.Layers?.Select(l => l.Name));
            foreach (var e in p.Entities.Where(x => x.Visible)) w.Entity(e);
            w.End(fileName);
        }
    }

    /// <summary>ASCII DXF writer shared by WriteAutodesk and the hidden-lines views.</summary>
    internal class DxfText
    {
        readonly StringBuilder sb = new StringBuilder();
        void G(int code, object value) => sb.Append(code).Append("\r\n").Append(Convert.ToString(value, CultureInfo.InvariantCulture)).Append("\r\n");
        void P(int code, Point3D p) { G(code, p.X); G(code + 10, p.Y); G(code + 20, p.Z); }
        internal void Begin(IEnumerable<string> layers)
        {
            G(0, "SECTION"); G(2, "HEADER"); G(9, "$INSUNITS"); G(70, 4); G(0, "ENDSEC");
            G(0, "SECTION"); G(2, "TABLES"); G(0, "TABLE"); G(2, "LAYER");
            var names = (layers ?? new string[0]).Where(n => !string.IsNullOrEmpty(n)).Distinct().ToList();
            G(70, names.Count);
            foreach (var n in names) { G(0, "LAYER"); G(2, n); G(70, 0); G(62, 7); G(6, "CONTINUOUS"); }
            G(0, "ENDTAB"); G(0, "ENDSEC");
            G(0, "SECTION"); G(2, "ENTITIES");
        }
        internal void Entity(Entity e)
        {
            string layer = string.IsNullOrEmpty(e.LayerName) ? "0" : e.LayerName;
            switch (e)
            {
                case Line l: G(0, "LINE"); G(8, layer); P(10, l.StartPoint); P(11, l.EndPoint); return;
                case Arc a when a.EndAngle != a.StartAngle && a.Plane.AxisZ.Z > 0.999:
                    G(0, "ARC"); G(8, layer); P(10, a.Center); G(40, a.Radius); G(50, Utility.RadToDeg(a.StartAngle)); G(51, Utility.RadToDeg(a.EndAngle)); return;
                case Circle c when !(c is Arc) && c.Plane.AxisZ.Z > 0.999: G(0, "CIRCLE"); G(8, layer); P(10, c.Center); G(40, c.Radius); return;
                case Text t: G(0, "TEXT"); G(8, layer); P(10, t.InsertionPoint); G(40, t.Height); G(1, t.TextString ?? ""); return;
                case Entities.Point pt: G(0, "POINT"); G(8, layer); P(10, pt.Position); return;
            }
            if (e.facets.Count > 0)
            {
                foreach (var f in e.facets)
                {
                    G(0, "3DFACE"); G(8, layer); P(10, e._vertices[f.V1]); P(11, e._vertices[f.V2]); P(12, e._vertices[f.V3]); P(13, e._vertices[f.V3]);
                }
                return;
            }
            foreach (var s in e.Edges()) { G(0, "LINE"); G(8, layer); P(10, s[0]); P(11, s[1]); }
        }
        internal void End(string fileName) { G(0, "ENDSEC"); G(0, "EOF"); File.WriteAllText(fileName, sb.ToString()); }
        internal static void WriteLines(string fileName, IEnumerable<Point3D[]> segments)
        {
            var w = new DxfText(); w.Begin(new[] { "0" });
            foreach (var s in segments) { w.G(0, "LINE"); w.G(8, "0"); w.P(10, s[0]); w.P(11, s[1]); }
            if (!Path.HasExtension(fileName)) fileName += ".dxf";
            w.End(fileName);
        }
    }

    /// <summary>Writes the triangles of the visible entities as STL (ASCII or binary).</summary>
    public class WriteSTL : WorkUnit
    {
        readonly IList<Entity> entities; readonly string fileName; readonly bool ascii;
        public WriteSTL(Environment environment, string fileName, bool selectedOnly, bool ascii)
        {
            entities = environment.Entities.Where(e => e.Visible && (!selectedOnly || e.Selected)).ToList(); this.fileName = fileName; this.ascii = ascii;
        }
        public WriteSTL(Environment environment, string fileName) : this(environment, fileName, false, true) { }
        public override void DoWork()
        {
            var tris = new List<Point3D[]>();
            foreach (var e in entities)
                foreach (var f in e.facets) tris.Add(new[] { e._vertices[f.V1], e._vertices[f.V2], e._vertices[f.V3] });
            if (ascii)
            {
                var sb = new StringBuilder("solid model\n");
                foreach (var t in tris)
                {
                    var n = Normal(t);
                    sb.AppendFormat(CultureInfo.InvariantCulture, "  facet normal {0} {1} {2}\n    outer loop\n", n.X, n.Y, n.Z);
                    foreach (var p in t) sb.AppendFormat(CultureInfo.InvariantCulture, "      vertex {0} {1} {2}\n", p.X, p.Y, p.Z);
                    sb.Append("    endloop\n  endfacet\n");
                }
                sb.Append("endsolid model\n");
                File.WriteAllText(fileName, sb.ToString());
            }
            else
            {
                using (var bw = new BinaryWriter(File.Create(fileName)))
                {
                    bw.Write(new byte[80]); bw.Write((uint)tris.Count);
                    foreach (var t in tris)
                    {
                        var n = Normal(t);
                        bw.Write((float)n.X); bw.Write((float)n.Y); bw.Write((float)n.Z);
                        foreach (var p in t) { bw.Write((float)p.X); bw.Write((float)p.Y); bw.Write((float)p.Z); }
                        bw.Write((ushort)0);
                    }
                }
            }
        }
        static Vector3D Normal(Point3D[] t) => Vector3D.Cross(t[1] - t[0], t[2] - t[0]).AsNormalized;
    }

    /// <summary>Writes the triangles of the visible entities as a STEP (ISO 10303-21) faceted B-rep per entity.</summary>
    public class WriteSTEP : WorkUnit
    {
        readonly IList<Entity> entities; readonly string fileName;
        public WriteSTEP(Environment environment, string fileName, bool selectedOnly)
        {
            entities = environment.Entities.Where(e => e.Visible && (!selectedOnly || e.Selected) && e.facets.Count > 0).ToList(); this.fileName = fileName;
        }
        public WriteSTEP(Environment environment, string fileName) : this(environment, fileName, false) { }
        public override void DoWork()
        {
            var sb = new StringBuilder(); int id = 0;
            string F(double d) => d.ToString("0.0##########", CultureInfo.InvariantCulture);
            int Add(string s) { id++; sb.AppendFormat("#{0}={1};\n", id, s); return id; }
            sb.Append("ISO-10303-21;\nHEADER;\nFILE_DESCRIPTION((''),'2;1');\n");
            sb.AppendFormat("FILE_NAME('{0}','{1}',(''),(''),'','','');\n", Path.GetFileName(fileName), DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss"));
            sb.Append("FILE_SCHEMA(('AUTOMOTIVE_DESIGN { 1 0 10303 214 1 1 1 1 }'));\nENDSEC;\nDATA;\n");
            int app = Add("APPLICATION_CONTEXT('automotive design')");
            Add($"APPLICATION_PROTOCOL_DEFINITION('international standard','automotive_design',2000,#{app})");
            int pctx = Add($"PRODUCT_CONTEXT('',#{app},'mechanical')");
            int prod = Add($"PRODUCT('part','part','',(#{pctx}))");
            int pdf = Add($"PRODUCT_DEFINITION_FORMATION('','',#{prod})");
            int pdctx = Add($"PRODUCT_DEFINITION_CONTEXT('part definition',#{app},'design')");
            int pd = Add($"PRODUCT_DEFINITION('design','',#{pdf},#{pdctx})");
            int pds = Add($"PRODUCT_DEFINITION_SHAPE('','',#{pd})");
            int len = Add("(LENGTH_UNIT() NAMED_UNIT(*) SI_UNIT(.MILLI.,.METRE.))");
            int ang = Add("(NAMED_UNIT(*) PLANE_ANGLE_UNIT() SI_UNIT($,.RADIAN.))");
            int sol = Add("(NAMED_UNIT(*) SI_UNIT($,.STERADIAN.) SOLID_ANGLE_UNIT())");
            int unc = Add($"UNCERTAINTY_MEASURE_WITH_UNIT(LENGTH_MEASURE(1.E-06),#{len},'distance_accuracy_value','')");
            int ctx = Add($"(GEOMETRIC_REPRESENTATION_CONTEXT(3) GLOBAL_UNCERTAINTY_ASSIGNED_CONTEXT((#{unc})) GLOBAL_UNIT_ASSIGNED_CONTEXT((#{len},#{ang},#{sol})) REPRESENTATION_CONTEXT('',''))");
            var items = new List<int>();
            int o = Add("CARTESIAN_POINT('',(0.,0.,0.))");
            int dz = Add("DIRECTION('',(0.,0.,1.))"); int dx = Add("DIRECTION('',(1.,0.,0.))");
            items.Add(Add($"AXIS2_PLACEMENT_3D('',#{o},#{dz},#{dx})"));
            foreach (var e in entities)
            {
                var pts = e._vertices.Select(p => Add($"CARTESIAN_POINT('',({F(p.X)},{F(p.Y)},{F(p.Z)}))")).ToArray();
                var faces = new List<int>();
                foreach (var f in e.facets)
                {
                    int loop = Add($"POLY_LOOP('',(#{pts[f.V1]},#{pts[f.V2]},#{pts[f.V3]}))");
                    int bound = Add($"FACE_OUTER_BOUND('',#{loop},.T.)");
                    faces.Add(Add($"FACE('',(#{bound}))"));
                }
                int shell = Add($"CLOSED_SHELL('',({string.Join(",", faces.Select(x => "#" + x))}))");
                items.Add(Add($"FACETED_BREP('',#{shell})"));
            }
            int rep = Add($"FACETED_BREP_SHAPE_REPRESENTATION('',({string.Join(",", items.Select(x => "#" + x))}),#{ctx})");
            Add($"SHAPE_DEFINITION_REPRESENTATION(#{pds},#{rep})");
            sb.Append("ENDSEC;\nEND-ISO-10303-21;\n");
            File.WriteAllText(fileName, sb.ToString());
        }
    }

    /// <summary>Options of the 3D PDF writer (names used by the PDF exporter).</summary>
    public static class Write3DPDF
    {
        public enum renderMode { Default, Solid, SolidWireframe, SolidOutline, BoundingBox, Transparent, TransparentWireframe, TransparentBoundingBox, TransparentBoundingBoxOutline, Illustration, ShadedIllustration, Wireframe, ShadedWireframe, HiddenWireframe, Vertices, ShadedVertices }
        public enum standardFontsType { TimesRoman, Helvetica, Courier, Symbol, TimesBold, HelveticaBold, CourierBold, ZapfDingbats, TimesItalic, HelveticaOblique, CourierOblique, TimesBoldItalic, HelveticaBoldOblique, CourierBoldOblique }
    }
}
