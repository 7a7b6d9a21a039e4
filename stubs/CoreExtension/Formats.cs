// Stand-in for CoreExtension (the viewer's render engine): the scene file formats it registers
// with SharpGL.Serialization. GeneratorXmlFormat reads the 3DGENERATOR scene XML (Session,
// Kamera, Light, CabinetPosition, Element with Polygon1/Polygon2, Textur, Material) that the
// cabinet designer writes; TRaySceneFormat reads and writes the viewer's own scene files
// (*.TRayX, *.TRayVX) as plain XML of the scene tree; ObjFileFormat reads OBJ files.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using CoreExtension.AssetsExtension;
using CoreExtension.CoreExtension;
using CoreExtension.ImportContainer;
using CoreExtension.ImportLoader;
using CoreExtension.LightingExtension;
using CoreExtension.PrimitivesExtension;
using SharpGL.SceneGraph;
using SharpGL.SceneGraph.Assets;
using SharpGL.SceneGraph.Cameras;
using SharpGL.SceneGraph.Core;
using SharpGL.SceneGraph.Lighting;
using SharpGL.SceneGraph.Primitives;
using SharpGL.Serialization;

namespace CoreExtension.ParserExtension
{
    internal static class Num
    {
        /// <summary>
        /// Reads a number written with either a decimal point or a decimal comma.
        /// </summary>
        public static float Parse(string text, float fallback = 0)
        {
            if (string.IsNullOrWhiteSpace(text)) return fallback;
            return float.TryParse(text.Trim().Replace(',', '.'), NumberStyles.Float, CultureInfo.InvariantCulture, out var value)
                ? value : fallback;
        }

        public static float Attr(XElement element, string name, float fallback = 0)
        {
            return Parse((string)element?.Attribute(name), fallback);
        }

        public static string Format(float value)
        {
            return value.ToString("R", CultureInfo.InvariantCulture);
        }
    }

    /// <summary>
    /// The 3DGENERATOR scene XML written by the cabinet designer's render export. Its lengths are
    /// millimetres; the scene unit is 100 mm, so every coordinate is divided by 100.
    /// </summary>
    public class GeneratorXmlFormat : IFileFormat
    {
        /// <summary>
        /// Scene units per millimetre.
        /// </summary>
        public const float UnitsPerMillimetre = 0.01f;

        private static Vertex Point(XElement element, string x, string y, string z)
        {
            return new Vertex(Num.Attr(element, x) * UnitsPerMillimetre, Num.Attr(element, y) * UnitsPerMillimetre,
                Num.Attr(element, z) * UnitsPerMillimetre);
        }

        public string[] FileTypes => new[] { "xml" };

        public string Filter => "3DGENERATOR Scene File (*.xml)|*.xml";

        public Scene LoadData(string path)
        {
            XDocument document;
            using (var reader = new StreamReader(path, System.Text.Encoding.Default, true))
            {
                document = XDocument.Load(reader);
            }
            XElement session = document.Root;
            if (session.Name.LocalName != "Session") throw new InvalidDataException(path + " holds no 3DGENERATOR scene (root " + session.Name + ")");
            if (session.Elements().All(e => e.Name.LocalName != "Kamera")) throw new InvalidDataException(path + " holds no 3DGENERATOR scene (no Kamera)");

            var scene = new Scene();
            scene.SceneContainer.Children.Clear();
            var root = new BoundingContainer("rootContainer", BoundingContainerLevel.WholeSceneElements);
            var lights = new Folder { Name = "Scene Lights" };
            var cameras = new Folder { Name = "Scene Cameras" };
            var cabinets = new Dictionary<string, BoundingContainer>();

            foreach (var element in session.Elements())
            {
                switch (element.Name.LocalName)
                {
                    case "Kamera":
                        var camera = new LookAtCamera
                        {
                            Name = "Camera",
                            Position = Point(element, "X", "Y", "Z"),
                            Target = Point(element, "TargetX", "TargetY", "TargetZ"),
                            UpVector = new Vertex(0, 0, 1),
                            FieldOfView = 60,
                            Near = 0.1,
                            Far = 1000,
                            IsEnabled = true
                        };
                        cameras.AddChild(camera);
                        scene.CurrentCamera = camera;
                        break;
                    case "Light":
                        lights.AddChild(new LightExtension
                        {
                            Name = (string)element.Attribute("ID") ?? "0",
                            Id = (int)Num.Attr(element, "ID"),
                            Position = Point(element, "X", "Y", "Z"),
                            Intensity = Num.Attr(element, "Intensity", 1000),
                            ResultsShadow = Num.Attr(element, "ResultsShadow") != 0,
                            On = true,
                            GLCode = LightCode(lights.Children.Count)
                        });
                        break;
                    case "CabinetPosition":
                        Cabinet(root, cabinets, (string)element.Attribute("CabinetID") ?? "0");
                        break;
                    case "Element":
                        var container = ReadElement(element, scene);
                        if (container != null)
                        {
                            Cabinet(root, cabinets, (string)element.Attribute("CabinetID") ?? "0").AddChild(container);
                        }
                        break;
                }
            }

            scene.SceneContainer.AddChild(root);
            scene.SceneContainer.AddChild(lights);
            scene.SceneContainer.AddChild(cameras);
            return scene;
        }

        /// <summary>
        /// OpenGL light name for the n-th light (GL_LIGHT0 to GL_LIGHT7; later ones share the last).
        /// </summary>
        internal static uint LightCode(int n)
        {
            return SharpGL.OpenGL.GL_LIGHT0 + (uint)Math.Min(Math.Max(n, 0), 7);
        }

        private static BoundingContainer Cabinet(BoundingContainer root, Dictionary<string, BoundingContainer> cabinets, string id)
        {
            if (!cabinets.TryGetValue(id, out var cabinet))
            {
                cabinet = new BoundingContainer("Cabinet" + id, BoundingContainerLevel.CabinetElements);
                cabinets[id] = cabinet;
                root.AddChild(cabinet);
            }
            return cabinet;
        }

        private static List<Vertex> ReadOutline(XElement polygon)
        {
            return polygon == null
                ? new List<Vertex>()
                : polygon.Elements("Vertex").Select(v => Point(v, "x", "y", "z")).ToList();
        }

        /// <summary>
        /// One part: Polygon1 is the bottom, Polygon2 the top, vertex i of one paired with vertex
        /// i of the other; the edges are the quads between them. Polygons go in the order bottom,
        /// edges, top.
        /// </summary>
        private static PolygonContainer ReadElement(XElement element, Scene scene)
        {
            var bottom = ReadOutline(element.Element("Polygon1"));
            var top = ReadOutline(element.Element("Polygon2"));
            if (bottom.Count < 3 || top.Count < 3) return null;

            string name = (string)element.Attribute("Name") ?? "Element";
            var container = new PolygonContainer(name) { Tag = (string)element.Attribute("Tag") };

            XElement textur = element.Element("Textur");
            XElement material = element.Element("Material");

            MaterialExtension MakeMaterial(string face)
            {
                var m = new MaterialExtension { Name = name + "_" + face };
                string path = (string)textur?.Element(face == "Edge" ? "Edges" : face)?.Attribute("Path");
                if (!string.IsNullOrEmpty(path)) m.TexturePath = path;
                var scale = textur?.Element("Scale");
                if (scale != null)
                {
                    m.LinearTransformation.ScaleX = Num.Attr(scale, "X", 1);
                    m.LinearTransformation.ScaleY = Num.Attr(scale, "Y", 1);
                }
                var rotate = textur?.Element("Rotate");
                if (rotate != null) m.LinearTransformation.RotateZ = Num.Attr(rotate, "A");
                var alpha = textur?.Element("Alpha");
                if (alpha != null) m.AlphaChannelValue = (int)Math.Round(255 * Math.Max(0, Math.Min(1, Num.Attr(alpha, "Value", 1))));
                var refraction = textur?.Element("Refraction");
                if (refraction != null) m.RefractionIndex = Num.Attr(refraction, "Index", 1);
                m.Ambient = ReadColor(material?.Element("Ambient"), Color.White);
                m.Diffuse = ReadColor(material?.Element("Diffuse"), Color.White);
                m.Specular = ReadColor(material?.Element("Specular"), Color.Black);
                m.Emission = ReadColor(material?.Element("Emission"), Color.Black);
                scene.Assets.Add(m);
                return m;
            }

            container.Polygons.Add(new PolygonExtension(bottom) { Name = name + "_Bottom", MaterialExt = MakeMaterial("Bottom"), FaceAlignment = FaceAlignment.ContainerBottom });
            int count = Math.Min(bottom.Count, top.Count);
            for (int i = 0; i < count; i++)
            {
                int j = (i + 1) % count;
                var quad = new[] { bottom[i], bottom[j], top[j], top[i] };
                container.Polygons.Add(new PolygonExtension(quad) { Name = name + "_Edge", MaterialExt = MakeMaterial("Edge"), FaceAlignment = FaceAlignment.ContainerEdge });
            }
            container.Polygons.Add(new PolygonExtension(top) { Name = name + "_Top", MaterialExt = MakeMaterial("Top"), FaceAlignment = FaceAlignment.ContainerTop });
            return container;
        }

        private static Color ReadColor(XElement element, Color fallback)
        {
            if (element == null) return fallback;
            int C(string n) => (int)Math.Round(255 * Math.Max(0, Math.Min(1, Num.Attr(element, n))));
            return Color.FromArgb(C("A"), C("R"), C("G"), C("B"));
        }

        public bool SaveData(Scene scene, string path)
        {
            return false;
        }
    }

    /// <summary>
    /// The viewer's scene files: the scene tree, camera and materials as plain XML.
    /// </summary>
    public class TRaySceneFormat : IFileFormat
    {
        public string[] FileTypes => new[] { "TRayX", "TRayVX", "json" };

        public string Filter => "PelvaTor Scene File (*.TRayX)|*.TRayX|PelvaTor Viewer Project File (*.TRayVX)|*.TRayVX|Project File (*.json)|*.json";

        private static bool IsJson(string path) => string.Equals(Path.GetExtension(path), ".json", StringComparison.OrdinalIgnoreCase);

        private static string V(Vertex v) => Num.Format(v.X) + " " + Num.Format(v.Y) + " " + Num.Format(v.Z);

        private static Vertex V(string text)
        {
            var p = (text ?? "0 0 0").Split(' ');
            return new Vertex(Num.Parse(p[0]), Num.Parse(p.Length > 1 ? p[1] : "0"), Num.Parse(p.Length > 2 ? p[2] : "0"));
        }

        public bool SaveData(Scene scene, string path)
        {
            var root = new XElement("TRayScene");
            if (scene.CurrentCamera != null) root.Add(WriteCamera(scene.CurrentCamera, "CurrentCamera"));
            var tree = new XElement("Tree");
            foreach (var child in scene.SceneContainer.Children) tree.Add(Write(child));
            root.Add(tree);
            if (IsJson(path))
            {
                // the same tree, written as JSON
                File.WriteAllText(path, Newtonsoft.Json.JsonConvert.SerializeXNode(new XDocument(root), Newtonsoft.Json.Formatting.Indented));
            }
            else
            {
                new XDocument(root).Save(path);
            }
            return true;
        }

        private static XElement WriteCamera(Camera camera, string tag)
        {
            var e = new XElement(tag, new XAttribute("Name", camera.Name ?? ""), new XAttribute("Position", V(camera.Position)),
                new XAttribute("Enabled", camera.IsEnabled));
            if (camera is LookAtCamera lookAt)
            {
                e.Add(new XAttribute("Target", V(lookAt.Target)), new XAttribute("Up", V(lookAt.UpVector)));
            }
            if (camera is PerspectiveCamera perspective)
            {
                e.Add(new XAttribute("FieldOfView", perspective.FieldOfView.ToString("R", CultureInfo.InvariantCulture)),
                    new XAttribute("Near", perspective.Near.ToString("R", CultureInfo.InvariantCulture)),
                    new XAttribute("Far", perspective.Far.ToString("R", CultureInfo.InvariantCulture)));
            }
            return e;
        }

        private static XElement WriteMaterial(MaterialExtension m)
        {
            var lt = m.LinearTransformation;
            return new XElement("Material",
                new XAttribute("Name", m.Name ?? ""),
                new XAttribute("TexturePath", m.TexturePath ?? ""),
                new XAttribute("Alpha", m.AlphaChannelValue),
                new XAttribute("Visibility", m.Visibility),
                new XAttribute("Diffuse", m.Diffuse.ToArgb()),
                new XAttribute("Ambient", m.Ambient.ToArgb()),
                new XAttribute("Specular", m.Specular.ToArgb()),
                new XAttribute("Shininess", Num.Format(m.GetSpecularShininess())),
                new XAttribute("VaryingAlpha", m.HasVaryingAlphaChannelValues),
                new XAttribute("RemovalRange", m.TransparentBackgroundRemovalValueRange),
                new XAttribute("Group", m.IsMemberOfTextureGroup),
                new XAttribute("GroupMin", V(m.MinTextureVertex)),
                new XAttribute("GroupMax", V(m.MaxTextureVertex)),
                new XAttribute("Translate", Num.Format(lt.TranslateX) + " " + Num.Format(lt.TranslateY)),
                new XAttribute("Rotate", Num.Format(lt.RotateX) + " " + Num.Format(lt.RotateZ)),
                new XAttribute("Scale", Num.Format(lt.ScaleX) + " " + Num.Format(lt.ScaleY)));
        }

        private static XElement WritePolygon(Polygon polygon, string tag)
        {
            var e = new XElement(tag, new XAttribute("Name", polygon.Name ?? ""), new XAttribute("Enabled", polygon.IsEnabled));
            foreach (var v in polygon.Vertices) e.Add(new XElement("V", V(v)));
            foreach (var f in polygon.Faces) e.Add(new XElement("F", string.Join(" ", f.Indices.Select(i => i.Vertex))));
            if (polygon is PolygonExtension p)
            {
                e.Add(new XAttribute("Triangulated", p.IsTriangulated));
                if (p.NonTriagulatedVertices != null)
                    e.Add(new XElement("Outline", p.NonTriagulatedVertices.Select(v => new XElement("V", V(v)))));
                e.Add(WriteMaterial(p.MaterialExt));
            }
            return e;
        }

        private static XElement Write(SceneElement element)
        {
            XElement e;
            switch (element)
            {
                case PolygonContainer c:
                    e = new XElement("PolygonContainer", c.Polygons.Select(p => WritePolygon(p, "Polygon")));
                    break;
                case ObjContainer o:
                    e = new XElement("ObjContainer", new XAttribute("Offset", V(o.Offset)),
                        new XAttribute("Scale", Num.Format(o.Scale)), new XAttribute("Rotation", Num.Format(o.Rotation)));
                    break;
                case ObjPolygonGroup g:
                    e = new XElement("ObjPolygonGroup", new XAttribute("GroupName", g.ObjGroupName ?? ""), WriteMaterial(g.MaterialExt));
                    for (int i = 0; i < g.Polygons.Count; i++)
                    {
                        var pe = WritePolygon(g.Polygons[i], "Polygon");
                        if (i < g.OriginalVertices.Count)
                            pe.Add(new XElement("Original", g.OriginalVertices[i].Select(v => new XElement("V", V(v)))));
                        e.Add(pe);
                    }
                    break;
                case Polygon p:
                    return WritePolygon(p, "Polygon");
                case SphereExtension s:
                    return new XElement("Sphere", new XAttribute("Name", s.Name ?? ""), new XAttribute("Enabled", s.IsEnabled),
                        new XAttribute("Center", V(s.Center)), new XAttribute("Radius", Num.Format(s.Radius)), WriteMaterial(s.MaterialExt));
                case Light l:
                    var le = l as LightExtension;
                    return new XElement("Light", new XAttribute("Name", l.Name ?? ""), new XAttribute("Enabled", l.IsEnabled),
                        new XAttribute("Position", V(l.Position)), new XAttribute("On", l.On),
                        new XAttribute("Intensity", Num.Format(le?.Intensity ?? 1000)), new XAttribute("Shadow", le?.ResultsShadow ?? false),
                        new XAttribute("Id", le?.Id ?? 0));
                case Camera cam:
                    return WriteCamera(cam, "Camera");
                case ComplexBoundingContainer _:
                    e = new XElement("ComplexBoundingContainer");
                    break;
                case BoundingContainer b:
                    e = new XElement("BoundingContainer", new XAttribute("Level", b.Level));
                    break;
                case PrimitivesExtension.Line _:
                    return null;
                default:
                    e = new XElement("Folder");
                    break;
            }
            e.Add(new XAttribute("Name", element.Name ?? ""), new XAttribute("Enabled", element.IsEnabled));
            if (element is PolygonContainer pc && pc.Tag != null) e.Add(new XAttribute("Tag", pc.Tag.ToString()));
            foreach (var child in element.Children)
            {
                var x = Write(child);
                if (x != null) e.Add(x);
            }
            return e;
        }

        public Scene LoadData(string path)
        {
            var root = IsJson(path)
                ? Newtonsoft.Json.JsonConvert.DeserializeXNode(File.ReadAllText(path)).Root
                : XDocument.Load(path).Root;
            if (root.Name.LocalName != "TRayScene" || root.Element("Tree") == null) throw new InvalidDataException(path + " holds no scene tree");
            var scene = new Scene();
            scene.SceneContainer.Children.Clear();
            foreach (var e in root.Element("Tree").Elements())
            {
                var element = Read(e, scene);
                if (element != null) scene.SceneContainer.AddChild(element);
            }
            var current = root.Element("CurrentCamera");
            if (current != null)
            {
                string name = (string)current.Attribute("Name");
                scene.CurrentCamera = scene.SceneContainer.Traverse<Camera>().FirstOrDefault(c => c.Name == name && !string.IsNullOrEmpty(name))
                                      ?? ReadCamera(current);
            }
            int n = 0;
            foreach (var light in scene.SceneContainer.Traverse<Light>()) light.GLCode = GeneratorXmlFormat.LightCode(n++);
            return scene;
        }

        private static Camera ReadCamera(XElement e)
        {
            var camera = new LookAtCamera
            {
                Name = (string)e.Attribute("Name"),
                Position = V((string)e.Attribute("Position")),
                Target = V((string)e.Attribute("Target")),
                UpVector = e.Attribute("Up") != null ? V((string)e.Attribute("Up")) : new Vertex(0, 0, 1),
                IsEnabled = (bool?)e.Attribute("Enabled") ?? true
            };
            if (e.Attribute("FieldOfView") != null) camera.FieldOfView = Num.Attr(e, "FieldOfView", 60);
            if (e.Attribute("Near") != null) camera.Near = Num.Attr(e, "Near", 0.1f);
            if (e.Attribute("Far") != null) camera.Far = Num.Attr(e, "Far", 10000);
            return camera;
        }

        private static MaterialExtension ReadMaterial(XElement e, Scene scene)
        {
            var m = new MaterialExtension();
            if (e == null) return m;
            m.Name = (string)e.Attribute("Name");
            m.TexturePath = (string)e.Attribute("TexturePath") ?? ".bmp";
            m.AlphaChannelValue = (int?)e.Attribute("Alpha") ?? 255;
            m.Visibility = (bool?)e.Attribute("Visibility") ?? true;
            m.Diffuse = Color.FromArgb((int?)e.Attribute("Diffuse") ?? -1);
            m.Ambient = Color.FromArgb((int?)e.Attribute("Ambient") ?? -1);
            m.Specular = Color.FromArgb((int?)e.Attribute("Specular") ?? 0);
            m.SetSpecularShininess(Num.Attr(e, "Shininess"));
            m.HasVaryingAlphaChannelValues = (bool?)e.Attribute("VaryingAlpha") ?? false;
            m.TransparentBackgroundRemovalValueRange = (byte)((int?)e.Attribute("RemovalRange") ?? 0);
            m.IsMemberOfTextureGroup = (bool?)e.Attribute("Group") ?? false;
            m.MinTextureVertex = V((string)e.Attribute("GroupMin"));
            m.MaxTextureVertex = V((string)e.Attribute("GroupMax"));
            var t = ((string)e.Attribute("Translate") ?? "0 0").Split(' ');
            var r = ((string)e.Attribute("Rotate") ?? "0 0").Split(' ');
            var s = ((string)e.Attribute("Scale") ?? "1 1").Split(' ');
            m.LinearTransformation.TranslateX = Num.Parse(t[0]);
            m.LinearTransformation.TranslateY = Num.Parse(t.Length > 1 ? t[1] : "0");
            m.LinearTransformation.RotateX = Num.Parse(r[0]);
            m.LinearTransformation.RotateZ = Num.Parse(r.Length > 1 ? r[1] : "0");
            m.LinearTransformation.ScaleX = Num.Parse(s[0], 1);
            m.LinearTransformation.ScaleY = Num.Parse(s.Length > 1 ? s[1] : "1", 1);
            scene.Assets.Add(m);
            return m;
        }

        private static T ReadPolygon<T>(XElement e, Scene scene) where T : PolygonExtension, new()
        {
            var p = new T
            {
                Name = (string)e.Attribute("Name"),
                IsEnabled = (bool?)e.Attribute("Enabled") ?? true,
                IsTriangulated = (bool?)e.Attribute("Triangulated") ?? false
            };
            foreach (var v in e.Elements("V")) p.Vertices.Add(V(v.Value));
            foreach (var f in e.Elements("F"))
            {
                var face = new Face();
                foreach (var i in f.Value.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
                    face.Indices.Add(new Index(int.Parse(i, CultureInfo.InvariantCulture)));
                p.Faces.Add(face);
            }
            var outline = e.Element("Outline");
            if (outline != null) p.NonTriagulatedVertices = outline.Elements("V").Select(v => V(v.Value)).ToList();
            p.MaterialExt = ReadMaterial(e.Element("Material"), scene);
            return p;
        }

        private static SceneElement Read(XElement e, Scene scene)
        {
            SceneElement element;
            switch (e.Name.LocalName)
            {
                case "PolygonContainer":
                    var c = new PolygonContainer { Tag = (string)e.Attribute("Tag") };
                    foreach (var p in e.Elements("Polygon")) c.Polygons.Add(ReadPolygon<PolygonExtension>(p, scene));
                    element = c;
                    break;
                case "Polygon":
                    return ReadPolygon<PolygonExtension>(e, scene);
                case "ObjPolygonGroup":
                    var g = new ObjPolygonGroup { ObjGroupName = (string)e.Attribute("GroupName"), MaterialExt = ReadMaterial(e.Element("Material"), scene) };
                    foreach (var pe in e.Elements("Polygon"))
                    {
                        var polygon = ReadPolygon<PolygonExtension>(pe, scene);
                        polygon.MaterialExt = g.MaterialExt;
                        g.Polygons.Add(polygon);
                        var original = pe.Element("Original");
                        g.OriginalVertices.Add(original != null ? original.Elements("V").Select(v => V(v.Value)).ToList() : polygon.Vertices.Select(v => new Vertex(v)).ToList());
                    }
                    element = g;
                    break;
                case "ObjContainer":
                    var o = new ObjContainer
                    {
                        Offset = V((string)e.Attribute("Offset")),
                        Scale = Num.Attr(e, "Scale", 1),
                        Rotation = Num.Attr(e, "Rotation")
                    };
                    element = o;
                    break;
                case "Sphere":
                    return new SphereExtension
                    {
                        Name = (string)e.Attribute("Name"),
                        IsEnabled = (bool?)e.Attribute("Enabled") ?? true,
                        Center = V((string)e.Attribute("Center")),
                        Radius = Num.Attr(e, "Radius", 1),
                        MaterialExt = ReadMaterial(e.Element("Material"), scene)
                    };
                case "Light":
                    return new LightExtension
                    {
                        Name = (string)e.Attribute("Name"),
                        IsEnabled = (bool?)e.Attribute("Enabled") ?? true,
                        Position = V((string)e.Attribute("Position")),
                        On = (bool?)e.Attribute("On") ?? true,
                        Intensity = Num.Attr(e, "Intensity", 1000),
                        ResultsShadow = (bool?)e.Attribute("Shadow") ?? false,
                        Id = (int?)e.Attribute("Id") ?? 0
                    };
                case "Camera":
                    return ReadCamera(e);
                case "ComplexBoundingContainer":
                    element = new ComplexBoundingContainer();
                    break;
                case "BoundingContainer":
                    element = new BoundingContainer { Level = ParseLevel(e) };
                    break;
                default:
                    element = new Folder();
                    break;
            }
            element.Name = (string)e.Attribute("Name");
            element.IsEnabled = (bool?)e.Attribute("Enabled") ?? true;
            foreach (var child in e.Elements().Where(x => (x.Name.LocalName != "Polygon" || !(element is PolygonContainer || element is ObjPolygonGroup)) && x.Name.LocalName != "Material"))
            {
                var read = Read(child, scene);
                if (read == null) continue;
                element.AddChild(read);
                if (element is ObjContainer container && read is ObjPolygonGroup group) container.ObjPolygonGroups.Add(group);
            }
            return element;
        }

        private static BoundingContainerLevel ParseLevel(XElement e)
        {
            return Enum.TryParse((string)e.Attribute("Level"), out BoundingContainerLevel level) ? level : BoundingContainerLevel.WholeSceneElements;
        }
    }

    /// <summary>
    /// OBJ files as scenes: every object under one bounding container.
    /// </summary>
    public class ObjFileFormat : IFileFormat
    {
        public string[] FileTypes => new[] { "obj" };

        public string Filter => "Wavefront OBJ (*.obj)|*.obj";

        public Scene LoadData(string path)
        {
            var scene = new Scene();
            scene.SceneContainer.Children.Clear();
            var root = new BoundingContainer("rootContainer", BoundingContainerLevel.WholeSceneElements);
            foreach (var container in ObjLoader.Load(path, scene)) root.AddChild(container);
            scene.SceneContainer.AddChild(root);
            return scene;
        }

        public bool SaveData(Scene scene, string path)
        {
            return false;
        }
    }
}
