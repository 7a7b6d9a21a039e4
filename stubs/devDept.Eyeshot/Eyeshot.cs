// Stand-in for the devDept.Eyeshot control part of the devDept.Eyeshot CAD control (not served by
// any registry). The model/viewport controls are plain UserControls: they hold what the code puts in
// them (entities, layers, materials, viewports, camera, toolbar) and raise the usual mouse, drag and
// paint events; they draw no 3D picture. Picking and ScreenToPlane use a plain parallel projection
// of the current view so that screen and model coordinates agree.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using devDept.Eyeshot.Entities;
using devDept.Eyeshot.Labels;
using devDept.Geometry;
using devDept.Graphics;
using Point = System.Drawing.Point;

namespace devDept.Eyeshot
{
    // 005 sets the mode 9 by number in windows that pick through SelectionChanged, so 9 is a pick mode.
    public enum actionType { None, SelectByBox, SelectVisibleByBox, Zoom, Pan, Rotate, ZoomWindow, SelectByPick, SelectVisibleByPick, SelectVisibleByPickDynamic }
    public enum textureMappingType { Cubic, Box, Plate, Cylindrical, Spherical }
    public enum viewType { Iso, Top, Bottom, Front, Back, Left, Right, Isometric, Trimetric, Dimetric, Axonometric, TopRight, BottomLeft, FrontLeftBottom, Viewport }
    public enum displayType { Wireframe, Shaded, Rendered, Flat, HiddenLines }
    public enum rendererType { OpenGL, DirectX, Direct3D, Native, Glew }
    public enum coordinateSystemPositionType { BottomLeft, TopRight, LeftBottom, RightTop }
    public enum edgeColorMethodType { SingleColor, ByEntity, BackgroundContrastingColor }
    public enum silhouettesDrawingType { None, Never, Disabled, BlackContour, BlackOnShaded, LastFrame, SingleColor }
    public enum modifierKeys { None, Default, Shift, Ctrl, Control, Alt }
    public enum mouseButtonsZPR { None, Left, LeftButton, Left_, Middle, MiddleButton, Middle_, Right, Right_, WheelButton }
    public enum originSymbolStyleType { ArrowSimple, Ball, CirclePlusLabels, Cross, PlaneXY, Pyramid, InvertedCone }
    public enum rotationCenterType { CursorLocation, CursorPosition, EntityUnderCursor, ModelCenter, ModelExtents, RotateAroundPoint, CenterBBox }
    public enum rotationType { AroundScreenCenter, Combined, Trackball, Turntable }
    public enum zoomStyleType { AtCursorLocation, CursorPosition, Default, Incremental, Pointer, ZoomNearCrossHairs, Exponential }
    public enum regenType { NotNeeded, CompileOnly, RegenAndCompile }
    public enum viewportLayoutType { SingleViewport }
    public enum waitCursorType { Standard, None }

    public class RegenParams
    {
        public double ChordalErr = 0.1;
        public RegenParams() { }
        public RegenParams(double chordalErr) { ChordalErr = chordalErr; }
    }
    public class CompileParams { public RenderContextBase RenderContext = new RenderContextBase(); }
    public class DrawParams
    {
        public RenderContextBase RenderContext = new RenderContextBase();
        public Color SelectionColor;
        public bool IsDrawingForHalo;
        public Transformation Transformation;
        public ShaderParams ShaderParams = new ShaderParams();
    }
    public class ShaderParams { public Camera Camera = new Camera(); }
    public class RenderParams : DrawParams { }
    public class DrawSilhouettesParams : DrawParams { }
    public class DrawForSelectionParams : DrawParams { }

    /// <summary>Collections keyed by name (layers, materials, line types, blocks).</summary>
    public class NamedCollection<T> : KeyedCollection<string, T>
    {
        readonly Func<T, string> key;
        public NamedCollection(Func<T, string> key) : base(StringComparer.OrdinalIgnoreCase) { this.key = key; }
        protected override string GetKeyForItem(T item) => key(item);
        public bool TryGetValue(string name, out T value)
        {
            if (Contains(name)) { value = this[name]; return true; }
            value = default(T); return false;
        }
    }

    [Serializable]
    public class Layer
    {
        public string Name; public Color Color = Color.Black; public bool Visible = true; public float LineWeight = 1; public string LineTypeName;
        public Layer(string name) { Name = name; }
        public Layer(string name, Color color) { Name = name; Color = color; }
        public Layer(string name, Color color, string lineTypeName) { Name = name; Color = color; LineTypeName = lineTypeName; }
    }
    public class LayerKeyedCollection : NamedCollection<Layer>
    {
        public LayerKeyedCollection() : base(l => l.Name) { Add(new Layer("Default")); }
        public Layer Add(string name) { var l = new Layer(name); Add(l); return l; }
        public Layer Add(string name, Color color) { var l = new Layer(name, color); Add(l); return l; }
        public Layer Add(string name, Color color, string lineTypeName) { var l = new Layer(name, color, lineTypeName); Add(l); return l; }
    }
    public class MaterialKeyedCollection : NamedCollection<Material>
    {
        public MaterialKeyedCollection() : base(m => m.Name) { }
    }
    public class LinePattern
    {
        public string Name; public float[] Pattern;
        public LinePattern(string name, float[] pattern) { Name = name; Pattern = pattern; }
    }
    public class LineTypeKeyedCollection : NamedCollection<LinePattern>
    {
        public LineTypeKeyedCollection() : base(l => l.Name) { }
        public LinePattern Add(string name, float[] pattern) { var l = new LinePattern(name, pattern); Add(l); return l; }
    }
    public class Block
    {
        public string Name; public EntityList Entities = new EntityList();
        public Block(string name) { Name = name; }
    }
    public class BlockKeyedCollection : NamedCollection<Block>
    {
        public BlockKeyedCollection() : base(b => b.Name) { }
    }
    public class HatchPatternKeyedCollection : NamedCollection<object>
    {
        public HatchPatternKeyedCollection() : base(o => o.ToString()) { }
    }

    /// <summary>The entities of a model, in drawing order.</summary>
    public class EntityList : List<Entity>
    {
        internal Environment Owner;
        public new void Add(Entity entity) { base.Add(entity); }
        public void Add(Entity entity, string layerName) { entity.LayerName = layerName; base.Add(entity); }
        public void Add(Entity entity, Color color) { entity.Color = color; entity.ColorMethod = colorMethodType.byEntity; base.Add(entity); }
        public void Add(Entity entity, string layerName, Color color) { entity.LayerName = layerName; Add(entity, color); }
        /// <summary>Adds on the layer at that index of the owner's layers.</summary>
        public void Add(Entity entity, int layerIndex, Color color) { Add(entity, layerIndex); entity.Color = color; entity.ColorMethod = colorMethodType.byEntity; }
        public void Add(Entity entity, int layerIndex)
        {
            if (Owner != null && layerIndex >= 0 && layerIndex < Owner.Layers.Count) entity.LayerName = Owner.Layers[layerIndex].Name;
            base.Add(entity);
        }
        public Entity Last => Count == 0 ? null : this[Count - 1];
        public void Regen() { foreach (var e in this) e.Regen(0.1); }
        public void Regen(RegenParams data) { foreach (var e in this) e.Regen(data); }
        public void ClearSelection() { foreach (var e in this) e.Selected = false; }
        public IList<Entity> Selected => this.Where(e => e.Selected).ToList();
        /// <summary>Box over the visible entities.</summary>
        internal bool Box(out Point3D min, out Point3D max)
        {
            var pts = this.Where(e => e.Visible).SelectMany(e => new[] { e.BoxMin, e.BoxMax }).ToList();
            if (pts.Count == 0) { min = max = Point3D.Origin; return false; }
            Utility.BoundingBox(pts, out min, out max); return true;
        }
    }

    /// <summary>Camera of a viewport: target, view direction, up direction and scale (pixels per unit).</summary>
    public class Camera
    {
        public enum navigationType { CameraFixed, Examine, Free, Orbit, Walk, Terrain }
        public enum perspectiveFitType { Accurate, DefaultView, Fast, HorizontalAndVerticalView, Moderate, Ortho, UpdatesCameraLocation }
        public Point3D Target = Point3D.Origin;
        public double Distance = 1000;
        public Quaternion Rotation = new Quaternion();
        public projectionType ProjectionMode = projectionType.Perspective;
        public double FocalLength = 50;
        public double ZoomFactor = 1;
        public Vector3D ViewDirection = new Vector3D(-1, 1, -1).AsNormalized;
        public Vector3D UpVector = new Vector3D(0, 0, 1);
        public double Scale = 1;
        public Vector3D WorldUpVector = Vector3D.AxisZ;
        public rotationType RotationType;
        public Point3D RotationCenter;
        public Point3D[] Position;
        public double PerspectiveFOV;
        public Camera() { }
        public Camera(Point3D target, double distance, Quaternion rotation, projectionType projection, double focalLength, double zoomFactor, params object[] rest)
        {
            Target = target; Distance = distance; Rotation = rotation; ProjectionMode = projection; FocalLength = focalLength; ZoomFactor = zoomFactor;
        }
        public Point3D Location => Target - ViewDirection * Distance;
        internal Vector3D Right => Vector3D.Cross(ViewDirection, UpVector).AsNormalized;
        internal Vector3D Up => Vector3D.Cross(Right, ViewDirection).AsNormalized;
    }

    public class ToolBarButton
    {
        public enum styleType { Button, ButtonWithMenuList, ImageLeftTextBelow, PushButton, PushButtonDropDown, PushButton_Group1, TextLeftImageRight, ToggleButton, Toggle }
        public string Name; public styleType Style; public bool Enabled, Visible;
        public ToolBarButton(string name, styleType style, bool enabled, bool visible) { Name = name; Style = style; Enabled = enabled; Visible = visible; }
    }
    public class HomeToolBarButton : ToolBarButton { public HomeToolBarButton(string n, styleType s, bool e, bool v) : base(n, s, e, v) { } }
    public class MagnifyingGlassToolBarButton : ToolBarButton { public MagnifyingGlassToolBarButton(string n, styleType s, bool e, bool v) : base(n, s, e, v) { } }
    public class ZoomWindowToolBarButton : ToolBarButton { public ZoomWindowToolBarButton(string n, styleType s, bool e, bool v) : base(n, s, e, v) { } }
    public class ZoomToolBarButton : ToolBarButton { public ZoomToolBarButton(string n, styleType s, bool e, bool v) : base(n, s, e, v) { } }
    public class PanToolBarButton : ToolBarButton { public PanToolBarButton(string n, styleType s, bool e, bool v) : base(n, s, e, v) { } }
    public class RotateToolBarButton : ToolBarButton { public RotateToolBarButton(string n, styleType s, bool e, bool v) : base(n, s, e, v) { } }
    public class ZoomFitToolBarButton : ToolBarButton { public ZoomFitToolBarButton(string n, styleType s, bool e, bool v) : base(n, s, e, v) { } }
    public class CancelToolBarButton : ToolBarButton { public CancelToolBarButton(string n, styleType s, bool e, bool v) : base(n, s, e, v) { } }

    public class ToolBar
    {
        public enum positionType { TopLeft, TopRight, LeftTop, RightTop, HorizontalTopCenter, HorizontalBottomCenter }
        public positionType Position; public bool Visible = true; public List<ToolBarButton> Buttons = new List<ToolBarButton>();
        public ToolBar() { }
        public ToolBar(positionType position, bool visible, ToolBarButton[] buttons) { Position = position; Visible = visible; Buttons.AddRange(buttons); }
        public bool Contains(Point screenPoint) => false;
    }

    public class Legend { public bool Visible; public Legend() { } }

    public class Grid
    {
        public Point2D Min, Max; public double Step = 10; public bool Visible = true; public Plane Plane = Plane.XY;
        public Grid() { }
        public Grid(Point2D min, Point2D max, double step, Plane plane, params object[] rest) { Min = min; Max = max; Step = step; Plane = plane; }
    }
    public class OriginSymbol
    {
        public bool Visible = true; public double Size = 10; public originSymbolStyleType StyleMode;
        public OriginSymbol() { }
        public OriginSymbol(int size, originSymbolStyleType style, params object[] rest) { Size = size; StyleMode = style; }
    }
    public class CoordinateSystemIcon
    {
        public class Labels { public string X = "X", Y = "Y", Z = "Z"; }
        public bool Visible = true;
        public Labels TextLabels = new Labels();
        public CoordinateSystemIcon(params object[] settings) { }
    }
    public class ViewCubeIcon
    {
        public bool Visible = true; public coordinateSystemPositionType Position;
        public ViewCubeIcon(coordinateSystemPositionType position, bool visible, params object[] rest) { Position = position; Visible = visible; }
    }
    public class MouseButton
    {
        public mouseButtonsZPR Button; public modifierKeys ModifierKey;
        public MouseButton(mouseButtonsZPR button, modifierKeys modifier) { Button = button; ModifierKey = modifier; }
    }
    public class RotateSettings
    {
        public MouseButton MouseButton; public rotationType RotationMode; public rotationCenterType RotationCenter;
        public RotateSettings(MouseButton button, double stepAngle, bool enabled, double speed, rotationType mode, rotationCenterType center, params object[] rest)
        { MouseButton = button; RotationMode = mode; RotationCenter = center; }
    }
    public class ZoomSettings
    {
        public MouseButton MouseButton; public zoomStyleType Style;
        public ZoomSettings(MouseButton button, int stepFactor, bool enabled, zoomStyleType style, params object[] rest) { MouseButton = button; Style = style; }
    }
    public class PanSettings
    {
        public MouseButton MouseButton;
        public PanSettings(MouseButton button, int stepFactor, bool enabled) { MouseButton = button; }
    }
    public class NavigationSettings
    {
        public Camera.navigationType Mode;
        public NavigationSettings(Camera.navigationType mode, params object[] rest) { Mode = mode; }
    }

    public class DisplayModeSettingsShaded
    {
        public bool ShowEdges = true; public shadowType ShadowMode; public silhouettesDrawingType SilhouettesDrawingMode;
        public edgeColorMethodType EdgeColorMethod; public Color EdgeColor;
        public DisplayModeSettingsShaded(bool showEdges, edgeColorMethodType edgeColorMethod, Color edgeColor, float edgeThickness, float silhouettesThickness, silhouettesDrawingType silhouettes, bool showInternalWires, shadowType shadow)
        { ShowEdges = showEdges; EdgeColorMethod = edgeColorMethod; EdgeColor = edgeColor; SilhouettesDrawingMode = silhouettes; ShadowMode = shadow; }
    }
    public class DisplayModeSettingsRendered : DisplayModeSettingsShaded
    {
        public bool PlanarReflections;
        public DisplayModeSettingsRendered() : base(true, edgeColorMethodType.SingleColor, Color.Black, 1, 1, silhouettesDrawingType.None, false, shadowType.None) { }
        public DisplayModeSettingsRendered(bool showEdges, edgeColorMethodType edgeColorMethod, Color edgeColor, float edgeThickness, float silhouettesThickness, silhouettesDrawingType silhouettes, bool showInternalWires, shadowType shadow, params object[] rest)
            : base(showEdges, edgeColorMethod, edgeColor, edgeThickness, silhouettesThickness, silhouettes, showInternalWires, shadow) { }
    }

    public class ProgressBar
    {
        public enum styleType { Normal, Circular, OneThirdAndCancel, RoundSquare, StatusStrip, UserControl, Idle }
        public styleType Style; public string Text; public bool Visible, FormEnabled;
        public ProgressBar() { }
        public ProgressBar(styleType style, int value, string text, params object[] rest) { Style = style; Text = text; }
    }

    public class Viewport
    {
        public class SavedViewsManager { public List<Camera> Views = new List<Camera>(); public int MaxCount = 8; public SavedViewsManager() { } public SavedViewsManager(int maxCount) { MaxCount = maxCount; } }
        public Point Location; public Size Size;
        public BackgroundSettings Background = new BackgroundSettings();
        public Camera Camera = new Camera();
        public ToolBar ToolBar = new ToolBar();
        public List<ToolBar> ToolBars = new List<ToolBar>();
        public List<Legend> Legends = new List<Legend>();
        public displayType DisplayMode = displayType.Shaded;
        public Grid Grid = new Grid();
        public Grid[] Grids = new Grid[0];
        public OriginSymbol OriginSymbol = new OriginSymbol();
        public CoordinateSystemIcon CoordinateSystemIcon = new CoordinateSystemIcon();
        public ViewCubeIcon ViewCubeIcon;
        public List<TextOnly> Labels = new List<TextOnly>();
        public bool ZoomToFit;
        public NavigationSettings NavigationSettings;
        public backgroundStyleType BackgroundStyle { get => Background.StyleMode; set => Background.StyleMode = value; }
        public Color BackgroundTopColor { get => Background.TopColor; set => Background.TopColor = value; }
        public Color BackgroundBottomColor { get => Background.BottomColor; set => Background.BottomColor = value; }
        public SavedViewsManager SavedViews;
        internal Environment Owner;

        public Viewport() { }
        public Viewport(Point location, Size size, BackgroundSettings background, Camera camera, ToolBar[] toolBars, Legend[] legends, displayType displayMode,
            bool a, bool b, bool c, bool d, Grid[] grids, OriginSymbol[] originSymbols, bool e, RotateSettings rotate, ZoomSettings zoom, PanSettings pan,
            NavigationSettings navigation, CoordinateSystemIcon csIcon, ViewCubeIcon viewCube, SavedViewsManager savedViews, params object[] rest)
        {
            Location = location; Size = size; Background = background ?? Background; Camera = camera ?? Camera;
            if (toolBars != null && toolBars.Length > 0) { ToolBars.AddRange(toolBars); ToolBar = toolBars[0]; }
            if (legends != null) Legends.AddRange(legends);
            DisplayMode = displayMode;
            if (grids != null && grids.Length > 0) { Grids = grids; Grid = grids[0]; }
            if (originSymbols != null && originSymbols.Length > 0) OriginSymbol = originSymbols[0];
            CoordinateSystemIcon = csIcon ?? CoordinateSystemIcon; ViewCubeIcon = viewCube; SavedViews = savedViews; NavigationSettings = navigation;
        }
        public void ZoomFit() => Owner?.ZoomFit();
        public void SetView(viewType view) => Owner?.SetView(view);
    }
    public class ViewportList : List<Viewport>
    {
        internal Environment Owner;
        public new void Add(Viewport v) { v.Owner = Owner; base.Add(v); }
    }

    /// <summary>A job run by the control (file readers and writers, hidden-lines views).</summary>
    public abstract class WorkUnit
    {
        public object Result;
        public bool Cancelled;
        public abstract void DoWork();
        public void DoWork(System.ComponentModel.BackgroundWorker worker, DoWorkEventArgs e) => DoWork();
        protected internal virtual void WorkCompleted(Environment environment) { }
        protected internal virtual void WorkFailed(Exception ex) { }
    }
    public class WorkCompletedEventArgs : EventArgs
    {
        public WorkUnit WorkUnit;
        public WorkCompletedEventArgs(WorkUnit workUnit) { WorkUnit = workUnit; }
    }

    /// <summary>Base of the model controls (Model, ViewportLayout): a UserControl holding the scene.</summary>
    public class Environment : UserControl, ISupportInitialize
    {
        public class SelectionChangedEventArgs : EventArgs
        {
            public IList<Entity> AddedItems = new List<Entity>(), RemovedItems = new List<Entity>();
        }

        public EntityList Entities = new EntityList();
        public LayerKeyedCollection Layers = new LayerKeyedCollection();
        public MaterialKeyedCollection Materials = new MaterialKeyedCollection();
        public LineTypeKeyedCollection LineTypes = new LineTypeKeyedCollection();
        public BlockKeyedCollection Blocks = new BlockKeyedCollection();
        public HatchPatternKeyedCollection HatchPatterns = new HatchPatternKeyedCollection();
        ViewportList viewportList = new ViewportList();
        public rendererType Renderer = rendererType.OpenGL;
        public bool AskForHardwareAcceleration, AskForAntiAliasing, UseShaders = true;
        public waitCursorType WaitCursorMode;
        public DisplayModeSettingsShaded Shaded = new DisplayModeSettingsShaded(true, edgeColorMethodType.SingleColor, Color.Black, 1, 1, silhouettesDrawingType.None, false, shadowType.None);
        public DisplayModeSettingsRendered Rendered = new DisplayModeSettingsRendered();
        public LightSettings Light1 = new LightSettings(), Light2 = new LightSettings(), Light3 = new LightSettings(), Light4 = new LightSettings();
        public ProgressBar ProgressBar = new ProgressBar();
        public actionType ActionMode;
        public Color SelectionColor = Color.Yellow;
        public string LicenseKey;
        public event EventHandler<SelectionChangedEventArgs> SelectionChanged;
        public event EventHandler<WorkCompletedEventArgs> WorkCompleted;

        public Environment()
        {
            Entities.Owner = this; viewportList.Owner = this;
            BackColor = Color.White;
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ViewportList Viewports { get => viewportList; set { viewportList = value; viewportList.Owner = this; foreach (var v in value) v.Owner = this; } }
        public Viewport ActiveViewport
        {
            get { if (viewportList.Count == 0) viewportList.Add(new Viewport { Size = Size }); return viewportList[0]; }
        }

        /// <summary>Records the key; the stand-in has no licensing of its own.</summary>
        public void Unlock(string key) { LicenseKey = key; }

        public void BeginInit() { }
        public void EndInit() { }

        public void SetView(viewType view) => SetView(view, false, false);
        public void SetView(viewType view, bool zoomFit, bool animate)
        {
            var cam = ActiveViewport.Camera;
            switch (view)
            {
                case viewType.Top: cam.ViewDirection = new Vector3D(0, 0, -1); cam.UpVector = new Vector3D(0, 1, 0); break;
                case viewType.Bottom: cam.ViewDirection = new Vector3D(0, 0, 1); cam.UpVector = new Vector3D(0, -1, 0); break;
                case viewType.Front: cam.ViewDirection = new Vector3D(0, 1, 0); cam.UpVector = Vector3D.AxisZ; break;
                case viewType.Back: cam.ViewDirection = new Vector3D(0, -1, 0); cam.UpVector = Vector3D.AxisZ; break;
                case viewType.Left: cam.ViewDirection = new Vector3D(1, 0, 0); cam.UpVector = Vector3D.AxisZ; break;
                case viewType.Right: cam.ViewDirection = new Vector3D(-1, 0, 0); cam.UpVector = Vector3D.AxisZ; break;
                case viewType.BottomLeft: cam.ViewDirection = new Vector3D(1, 1, 1).AsNormalized; cam.UpVector = Vector3D.AxisZ; break;
                default: cam.ViewDirection = new Vector3D(-1, 1, -1).AsNormalized; cam.UpVector = Vector3D.AxisZ; break;
            }
            if (zoomFit) ZoomFit();
        }

        /// <summary>Centres the visible entities and scales them to fill the control.</summary>
        public void ZoomFit() => ZoomFit(Entities.Where(e => e.Visible).ToList(), false);
        public void ZoomFit(IList<Entity> entities, bool selectedOnly)
        {
            var cam = ActiveViewport.Camera;
            var pts = entities.SelectMany(e => new[] { e.BoxMin, e.BoxMax }).ToList();
            if (pts.Count == 0) return;
            Utility.BoundingBox(pts, out var min, out var max);
            cam.Target = Point3D.MidPoint(min, max);
            double w = 0, h = 0;
            foreach (var c in Corners(min, max))
            {
                var d = c - cam.Target;
                w = Math.Max(w, Math.Abs(Vector3D.Dot(d, cam.Right)) * 2);
                h = Math.Max(h, Math.Abs(Vector3D.Dot(d, cam.Up)) * 2);
            }
            double sx = w > 0 ? Math.Max(1, Width) / w : 1, sy = h > 0 ? Math.Max(1, Height) / h : 1;
            cam.Scale = Math.Min(sx, sy) * 0.9;
        }
        static IEnumerable<Point3D> Corners(Point3D a, Point3D b)
        {
            for (int i = 0; i < 8; i++) yield return new Point3D((i & 1) == 0 ? a.X : b.X, (i & 2) == 0 ? a.Y : b.Y, (i & 4) == 0 ? a.Z : b.Z);
        }

        /// <summary>Screen position of a model point in the current view.</summary>
        public Point3D WorldToScreen(Point3D p)
        {
            var cam = ActiveViewport.Camera; var d = p - cam.Target;
            return new Point3D(Width / 2.0 + Vector3D.Dot(d, cam.Right) * cam.Scale, Height / 2.0 - Vector3D.Dot(d, cam.Up) * cam.Scale, 0);
        }

        /// <summary>Intersects the view ray through the mouse position with the plane; no plane gives no point.</summary>
        public bool ScreenToPlane(Point mousePos, Plane plane, out Point3D point)
        {
            if (plane == null) { point = null; return false; }
            var cam = ActiveViewport.Camera;
            var origin = cam.Target + cam.Right * ((mousePos.X - Width / 2.0) / cam.Scale) + cam.Up * ((Height / 2.0 - mousePos.Y) / cam.Scale);
            double denom = Vector3D.Dot(cam.ViewDirection, plane.AxisZ);
            if (Math.Abs(denom) < 1e-12) { point = null; return false; }
            double t = Vector3D.Dot(plane.Origin - origin, plane.AxisZ) / denom;
            point = origin + cam.ViewDirection * t;
            return true;
        }

        /// <summary>
        /// Index of the selectable visible entity whose box (2 pixels wider on each side) the view ray
        /// through the mouse enters first, or -1.
        /// </summary>
        public int GetEntityUnderMouseCursor(Point mousePos) => GetEntityUnderMouseCursor(mousePos, true);
        public int GetEntityUnderMouseCursor(Point mousePos, bool firstOnly)
        {
            int best = -1; double bestDepth = double.MaxValue; var cam = ActiveViewport.Camera;
            var origin = cam.Target + cam.Right * ((mousePos.X - Width / 2.0) / cam.Scale) + cam.Up * ((Height / 2.0 - mousePos.Y) / cam.Scale);
            double tol = 2 / cam.Scale;
            double[] o = { origin.X, origin.Y, origin.Z }, d = { cam.ViewDirection.X, cam.ViewDirection.Y, cam.ViewDirection.Z };
            for (int i = 0; i < Entities.Count; i++)
            {
                var e = Entities[i]; if (!e.Visible || !e.Selectable) continue;
                double[] lo = { e.BoxMin.X - tol, e.BoxMin.Y - tol, e.BoxMin.Z - tol }, hi = { e.BoxMax.X + tol, e.BoxMax.Y + tol, e.BoxMax.Z + tol };
                double tIn = double.MinValue, tOut = double.MaxValue;
                for (int k = 0; k < 3; k++)
                {
                    if (Math.Abs(d[k]) < 1e-12) { if (o[k] < lo[k] || o[k] > hi[k]) tIn = double.MaxValue; continue; }
                    double t1 = (lo[k] - o[k]) / d[k], t2 = (hi[k] - o[k]) / d[k];
                    tIn = Math.Max(tIn, Math.Min(t1, t2)); tOut = Math.Min(tOut, Math.Max(t1, t2));
                }
                if (tIn <= tOut && tIn < bestDepth) { best = i; bestDepth = tIn; }
            }
            return best;
        }

        /// <summary>The vertex of the entity nearest the mouse within the radius (pixels), or null.</summary>
        public HitVertex FindClosestVertex(Entity entity, Point mousePos, double radius)
        {
            HitVertex hit = null; double best = radius;
            var v = entity.Vertices; int idx = Entities.IndexOf(entity);
            for (int i = 0; v != null && i < v.Length; i++)
            {
                var s = WorldToScreen(v[i]); double d = Math.Sqrt((s.X - mousePos.X) * (s.X - mousePos.X) + (s.Y - mousePos.Y) * (s.Y - mousePos.Y));
                if (d <= best) { best = d; hit = new HitVertex(v[i], idx, i); }
            }
            return hit;
        }
        public int FindClosestVertex(Point mousePos, double radius, out Point3D vertex)
        {
            vertex = null; double best = radius; int found = -1;
            for (int i = 0; i < Entities.Count; i++)
            {
                if (!Entities[i].Visible) continue;
                var h = FindClosestVertex(Entities[i], mousePos, best);
                if (h != null) { var s = WorldToScreen(h.Vertex); best = Math.Sqrt((s.X - mousePos.X) * (s.X - mousePos.X) + (s.Y - mousePos.Y) * (s.Y - mousePos.Y)); vertex = h.Vertex; found = i; }
            }
            return found;
        }

        /// <summary>Runs the job now and raises WorkCompleted.</summary>
        public void DoWork(WorkUnit work)
        {
            work.DoWork();
            work.WorkCompleted(this);
            WorkCompleted?.Invoke(this, new WorkCompletedEventArgs(work));
        }
        public void StartWork(WorkUnit work) => DoWork(work);

        public void UpdateBoundingBox() { foreach (var e in Entities) e.Regen(0.1); }

        /// <summary>The view as a picture: background plus the visible entities' edges in the current projection.</summary>
        public Bitmap RenderToBitmap(Size size)
        {
            var bmp = new Bitmap(Math.Max(1, size.Width), Math.Max(1, size.Height));
            using (var g = System.Drawing.Graphics.FromImage(bmp))
            {
                g.Clear(BackColor);
                float sx = (float)size.Width / Math.Max(1, Width), sy = (float)size.Height / Math.Max(1, Height);
                foreach (var e in Entities.Where(x => x.Visible))
                    using (var pen = new Pen(e.ColorMethod == colorMethodType.byEntity ? e.Color : Color.Black))
                        foreach (var s in e.Edges())
                        {
                            var a = WorldToScreen(s[0]); var b = WorldToScreen(s[1]);
                            g.DrawLine(pen, (float)a.X * sx, (float)a.Y * sy, (float)b.X * sx, (float)b.Y * sy);
                        }
            }
            return bmp;
        }
        public Bitmap RenderToBitmap(double scale) => RenderToBitmap(new Size((int)(Width * scale), (int)(Height * scale)));

        /// <summary>Shows a print preview of the current view (the picture of RenderToBitmap fitted to the page margins).</summary>
        public void PrintPreview(Size size, bool landscape = false)
        {
            using (var doc = new System.Drawing.Printing.PrintDocument())
            using (var dlg = new PrintPreviewDialog { Document = doc, Size = size })
            {
                doc.DefaultPageSettings.Landscape = landscape;
                doc.PrintPage += (s, e) =>
                {
                    var m = e.MarginBounds;
                    using (var bmp = RenderToBitmap(new Size(Math.Max(1, Width), Math.Max(1, Height))))
                    {
                        float k = Math.Min((float)m.Width / bmp.Width, (float)m.Height / bmp.Height);
                        e.Graphics.DrawImage(bmp, m.Left, m.Top, bmp.Width * k, bmp.Height * k);
                    }
                };
                dlg.ShowDialog(FindForm());
            }
        }

        protected virtual void OnSelectionChanged(SelectionChangedEventArgs e) => SelectionChanged?.Invoke(this, e);

        /// <summary>In a pick action mode a left click selects the entity under the cursor (Ctrl adds to the selection).</summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button != MouseButtons.Left) return;
            if (ActionMode != actionType.SelectByPick && ActionMode != actionType.SelectVisibleByPick && ActionMode != actionType.SelectVisibleByPickDynamic) return;
            var args = new SelectionChangedEventArgs();
            if ((ModifierKeys & Keys.Control) == 0)
                foreach (var ent in Entities.Where(x => x.Selected)) { ent.Selected = false; args.RemovedItems.Add(ent); }
            int i = GetEntityUnderMouseCursor(e.Location);
            if (i >= 0) { Entities[i].Selected = true; args.RemovedItems.Remove(Entities[i]); args.AddedItems.Add(Entities[i]); }
            if (args.AddedItems.Count > 0 || args.RemovedItems.Count > 0) OnSelectionChanged(args);
        }
    }

    public class Model : Environment { }
    public class ViewportLayout : Model { }

    /// <summary>Undo engine of the design surface: keeps the undo units it is given.</summary>
    public class UndoEngineExt : UndoEngine
    {
        private readonly List<UndoUnit> units = new List<UndoUnit>();
        public UndoEngineExt(IServiceProvider provider) : base(provider) { }
        protected override void AddUndoUnit(UndoUnit unit) { units.Add(unit); }
    }

    /// <summary>Settings of a hidden-lines view: the model's entities and the active view.</summary>
    public class HiddenLinesViewSettings
    {
        public Environment Environment;
        public bool KeepEntityColor = true, KeepEntityLineWeight = true, KeepHiddenSegments, FillTexts = true, FillRegions = true, TreatWhiteAsBlack, IgnoreTransparency;
        public Color ForeColor = Color.Black;
        public Pen PenSilhouette, PenWire, PenEdge, PenHiddenWire, PenHiddenSilhouette, PenHiddenEdge;
        public HiddenLinesViewSettings(Environment environment) { Environment = environment; }
    }
    /// <summary>Projects the visible entities' edges onto the active view plane (2D, screen scale 1).</summary>
    public abstract class HiddenLinesView : WorkUnit
    {
        protected HiddenLinesViewSettings Settings;
        public List<Point3D[]> Segments = new List<Point3D[]>();
        protected HiddenLinesView(HiddenLinesViewSettings settings) { Settings = settings; }
        public override void DoWork() => Project();
        protected void Project()
        {
            var env = Settings.Environment; var cam = env.ActiveViewport.Camera;
            Segments.Clear();
            foreach (var e in env.Entities.Where(x => x.Visible))
                foreach (var s in e.Edges())
                    Segments.Add(s.Select(p => { var d = p - cam.Target; return new Point3D(Vector3D.Dot(d, cam.Right), Vector3D.Dot(d, cam.Up), 0); }).ToArray());
            Result = Segments;
        }
    }
    /// <summary>Prints the projected view scaled into PrintRect.</summary>
    public class HiddenLinesViewOnPaper : HiddenLinesView
    {
        public RectangleF PrintRect;
        public HiddenLinesViewOnPaper(HiddenLinesViewSettings settings) : base(settings) { }
        public void Print(System.Drawing.Printing.PrintPageEventArgs e)
        {
            if (Segments.Count == 0) DoWork();
            if (Segments.Count == 0) return;
            Utility.BoundingBox(Segments.SelectMany(x => x).ToList(), out var min, out var max);
            double w = Math.Max(max.X - min.X, 1e-9), h = Math.Max(max.Y - min.Y, 1e-9);
            double k = Math.Min(PrintRect.Width / w, PrintRect.Height / h);
            var pen = Settings.PenWire ?? Pens.Black;
            foreach (var s in Segments)
                e.Graphics.DrawLine(pen, (float)(PrintRect.Left + (s[0].X - min.X) * k), (float)(PrintRect.Bottom - (s[0].Y - min.Y) * k),
                                         (float)(PrintRect.Left + (s[1].X - min.X) * k), (float)(PrintRect.Bottom - (s[1].Y - min.Y) * k));
        }
    }
    /// <summary>Writes the projected view as a picture file of lines (Enhanced Metafile; ".emf" is added to a name without extension).</summary>
    public class HiddenLinesViewOnFile : HiddenLinesView
    {
        protected string FileName;
        public HiddenLinesViewOnFile(HiddenLinesViewSettings settings, string fileName) : base(settings) { FileName = fileName; }
        public override void DoWork()
        {
            base.DoWork();
            string name = System.IO.Path.HasExtension(FileName) ? FileName : FileName + ".emf";
            Emf.WriteLines(name, Segments);
        }
    }
    /// <summary>Writes the projected view as a DXF file of lines.</summary>
    public class HiddenLinesViewOnFileAutodesk : HiddenLinesViewOnFile
    {
        public HiddenLinesViewOnFileAutodesk(HiddenLinesViewSettings settings, string fileName, Translators.WriteAutodesk.versionType version, double scale,
            linearUnitsType units, lineWeightUnitsType lineWeightUnits, bool exportFullWorld) : base(settings, fileName) { }
        public override void DoWork()
        {
            Project();
            Translators.DxfText.WriteLines(FileName, Segments);
        }
    }

    /// <summary>Minimal Enhanced Metafile writer: header, a move-to and line-to per segment, end of file.</summary>
    internal static class Emf
    {
        internal static void WriteLines(string fileName, List<Point3D[]> segments)
        {
            const int size = 1000;
            double minX = 0, minY = 0, k = 1;
            if (segments.Count > 0)
            {
                Utility.BoundingBox(segments.SelectMany(x => x).ToList(), out var min, out var max);
                minX = min.X; minY = min.Y;
                double span = Math.Max(max.X - min.X, max.Y - min.Y);
                k = span > 0 ? (size - 1) / span : 1;
            }
            short PX(Point3D p) => (short)Math.Round((p.X - minX) * k);
            short PY(Point3D p) => (short)Math.Round(size - 1 - (p.Y - minY) * k);
            var body = new System.IO.MemoryStream(); var w = new System.IO.BinaryWriter(body);
            int records = 0;
            foreach (var sgm in segments)
            {
                // EMR_MOVETOEX then EMR_LINETO, drawn with the default (black) pen.
                w.Write(27); w.Write(16); w.Write((int)PX(sgm[0])); w.Write((int)PY(sgm[0]));
                w.Write(54); w.Write(16); w.Write((int)PX(sgm[1])); w.Write((int)PY(sgm[1]));
                records += 2;
            }
            // EMR_EOF.
            w.Write(14); w.Write(20); w.Write(0); w.Write(16); w.Write(20); records++;
            w.Flush();
            using (var fs = System.IO.File.Create(fileName))
            using (var h = new System.IO.BinaryWriter(fs))
            {
                int header = 88;
                h.Write(1); h.Write(header);
                h.Write(0); h.Write(0); h.Write(size - 1); h.Write(size - 1);            // bounds (pixels)
                h.Write(0); h.Write(0); h.Write(size * 100 / 4); h.Write(size * 100 / 4); // frame (0.01 mm at 4 px per mm)
                h.Write(0x464D4520); h.Write(0x00010000);
                h.Write(header + (int)body.Length); h.Write(records + 1);
                h.Write((short)1); h.Write((short)0);
                h.Write(0); h.Write(0); h.Write(0);
                h.Write(1024); h.Write(768);   // reference device in pixels
                h.Write(256); h.Write(192);    // and in millimetres
                h.Write(body.ToArray());
            }
        }
    }
}

namespace devDept.Eyeshot.Labels
{
    /// <summary>Text shown at a model point.</summary>
    public class TextOnly
    {
        public bool Visible = true; public Point3D AnchorPoint; public string Text; public Font Font; public Color Color; public Color FillColor = Color.White;
    }
    /// <summary>Text at a model point with a leader, offset on screen by a vector.</summary>
    public class LeaderAndText : TextOnly
    {
        public Vector2D Offset;
        public LeaderAndText(Point3D anchor, string text, Font font, Color color, Vector2D offset) { AnchorPoint = anchor; Text = text; Font = font; Color = color; Offset = offset; }
        public LeaderAndText(double x, double y, double z, string text, Font font, Color color, Vector2D offset) : this(new Point3D(x, y, z), text, font, color, offset) { }
    }
}
