// Stand-in for GcadVbaLib, the automation interface of the outside CAD program: an in-memory drawing with
// documents, layers and model-space entities; 3D polylines, handles and the LOFT command given through SendCommand.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;

namespace GcadVbaLib
{
    [ProgId("Gcad.Application")]
    [ComVisible(true)]
    public class GcadApplication
    {
        public GcadApplication() { Documents = new GcadDocuments(this); }

        public bool Visible { get; set; }
        public GcadDocuments Documents { get; private set; }
        internal GcadDocument active;

        public GcadDocument ActiveDocument
        {
            get
            {
                if (active == null) throw new InvalidOperationException("No drawing is open.");
                return active;
            }
        }
    }

    public class GcadDocuments : IEnumerable
    {
        private readonly GcadApplication app;
        private readonly List<GcadDocument> docs = new List<GcadDocument>();
        internal GcadDocuments(GcadApplication app) { this.app = app; }

        public int Count { get { return docs.Count; } }
        public GcadDocument Item(int index) { return docs[index]; }

        public GcadDocument Add(string name = null)
        {
            var doc = new GcadDocument(name ?? ("Drawing" + (docs.Count + 1)));
            docs.Add(doc);
            app.active = doc;
            return doc;
        }

        public IEnumerator GetEnumerator() { return docs.GetEnumerator(); }
    }

    public class GcadDocument
    {
        private long nextHandle = 0x20;
        internal GcadDocument(string name)
        {
            Name = name;
            ModelSpace = new GcadModelSpace(this);
            Layers = new GcadLayers();
            Layers.Add("0");
        }

        public string Name { get; private set; }
        public GcadModelSpace ModelSpace { get; private set; }
        public GcadLayers Layers { get; private set; }
        public List<string> CommandLog = new List<string>();

        internal string NewHandle() { return (nextHandle++).ToString("X", CultureInfo.InvariantCulture); }

        // Runs a command line: "(command "_.loft" (handent "H1") (handent "H2") ...)" lofts a solid through
        // the named closed polylines (in their order) and adds it to model space.
        public void SendCommand(string command)
        {
            CommandLog.Add(command);
            if (command.IndexOf("_.loft", StringComparison.OrdinalIgnoreCase) < 0) return;
            var sections = new List<Gcad3DPolyline>();
            foreach (Match m in Regex.Matches(command, "\\(handent \"([0-9A-Fa-f]+)\"\\)"))
            {
                var ent = ModelSpace.FindByHandle(m.Groups[1].Value) as Gcad3DPolyline;
                if (ent == null) throw new ArgumentException("Invalid handle: " + m.Groups[1].Value);
                sections.Add(ent);
            }
            if (sections.Count < 2) throw new ArgumentException("LOFT needs at least two cross sections.");
            ModelSpace.AddEntity(new Gcad3DSolid(sections));
        }
    }

    public class GcadEntity
    {
        internal GcadModelSpace owner;
        public string Handle { get; internal set; }
        public string Layer { get; set; } = "0";
        public virtual string EntityName { get { return "AcDbEntity"; } }

        public void Delete()
        {
            if (owner == null) throw new InvalidOperationException("The entity has been deleted.");
            owner.Remove(this);
            owner = null;
        }
    }

    public class Gcad3DPolyline : GcadEntity
    {
        public Gcad3DPolyline(double[] coordinates)
        {
            if (coordinates == null || coordinates.Length % 3 != 0) throw new ArgumentException("Coordinates must be x,y,z triples.");
            Coordinates = (double[])coordinates.Clone();
        }

        public double[] Coordinates { get; private set; }
        public bool Closed { get; set; }
        public override string EntityName { get { return "AcDb3dPolyline"; } }
    }

    public class Gcad3DSolid : GcadEntity
    {
        public Gcad3DSolid(List<Gcad3DPolyline> sections)
        {
            Sections = new List<double[]>();
            foreach (var s in sections) Sections.Add(s.Coordinates);
        }

        public List<double[]> Sections { get; private set; }
        public override string EntityName { get { return "AcDb3dSolid"; } }
    }

    public class GcadModelSpace : IEnumerable
    {
        private readonly GcadDocument doc;
        private readonly List<GcadEntity> items = new List<GcadEntity>();
        internal GcadModelSpace(GcadDocument doc) { this.doc = doc; }

        public int Count { get { return items.Count; } }
        public GcadEntity Item(int index) { return items[index]; }

        public Gcad3DPolyline Add3DPoly(double[] points)
        {
            var poly = new Gcad3DPolyline(points);
            AddEntity(poly);
            return poly;
        }

        internal void AddEntity(GcadEntity e)
        {
            e.Handle = doc.NewHandle();
            e.owner = this;
            items.Add(e);
        }

        internal void Remove(GcadEntity e) { items.Remove(e); }

        internal GcadEntity FindByHandle(string handle)
        {
            foreach (var e in items)
                if (string.Equals(e.Handle, handle, StringComparison.OrdinalIgnoreCase)) return e;
            return null;
        }

        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class GcadLayer
    {
        internal GcadLayer(string name) { Name = name; }
        public string Name { get; private set; }
    }

    public class GcadLayers : IEnumerable
    {
        private readonly List<GcadLayer> layers = new List<GcadLayer>();

        public int Count { get { return layers.Count; } }
        public GcadLayer Item(int index) { return layers[index]; }

        public GcadLayer Add(string name)
        {
            foreach (var l in layers)
                if (string.Equals(l.Name, name, StringComparison.OrdinalIgnoreCase)) return l;
            var layer = new GcadLayer(name);
            layers.Add(layer);
            return layer;
        }

        public IEnumerator GetEnumerator() { return layers.GetEnumerator(); }
    }
}
