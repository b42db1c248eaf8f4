// Stand-in for the commercial 3D CAD control library (namespaces devDept.*), written from the way
// 021_Bridavel calls it. This file: devDept.Eyeshot.Control, the viewer control. It is a plain
// WinForms control: it holds the model (blocks, entities, layers), runs work units, answers picks
// by casting a ray from its camera through the model's triangles, and draws only a simple outline
// of the model (no renderer). The settings objects the designer files build keep their values.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using devDept.Eyeshot.Entities;
using devDept.Geometry;

namespace devDept.Eyeshot.Control
{
    public enum cursorType { Default, Camera, Pan, Zoom, Axis, RectWindowSelect, RectZoom }
    [Flags] public enum mouseButtonsZPR { None = 0, Left = 1048576, Right = 2097152, Middle = 4194304 }
    [Flags] public enum modifierKeys { None = 0, Shift = 65536, Control = 131072, Alt = 262144 }
    public enum originSymbolStyleType { Ball, Cross, CoordinateSystem }
    public enum coordinateSystemPositionType { TopLeft, TopRight, BottomLeft, BottomRight }
    public enum rendererType { OpenGL, Direct3D, Native }
    public enum waitCursorType { None, Delay, Immediate }

    /// <summary>The viewer control holding a model.</summary>
    public class Workspace : UserControl, ISupportInitialize
    {
        public enum assemblySelectionType { None, Nothing = None, Block, SinglePart, AssemblyDown, Native, Branch, TopLevelEntity, Leaf, Item, Entity }

        public event EventHandler SelectionChanged;
        public event WorkCompletedEventHandler WorkCompleted;
        // The program's handlers take MouseEventArgs for these two.
        public new event MouseEventHandler Click;
        public new event MouseEventHandler DoubleClick;

        readonly Document document = new Document();

        public Workspace()
        {
            document.Blocks = new BlockKeyedCollection();
            document.Layers = new LayerKeyedCollection();
            document.Blocks.Add(new Block(document.Blocks.RootBlockName));
            RootBlock.Entities.Control = this;
            TempEntities = new EntityList();
            Viewports = new ViewportList(this);
            ObjectManipulator = new ObjectManipulator(this);
            DoubleBuffered = true;
        }

        public void BeginInit() { }
        public void EndInit() { }

        public Document Document => document;
        public BlockKeyedCollection Blocks => document.Blocks;
        public LayerKeyedCollection Layers => document.Layers;
        public Block RootBlock => Blocks[Blocks.RootBlockName];
        public EntityList Entities => RootBlock.Entities;
        public EntityList TempEntities { get; }
        public ViewportList Viewports { get; }
        public int ActiveViewportIndex { get; set; }
        public Viewport ActiveViewport
        {
            get
            {
                if (Viewports.Count == 0) Viewports.Add(new Viewport());
                return Viewports[Math.Max(0, Math.Min(ActiveViewportIndex, Viewports.Count - 1))];
            }
        }

        public assemblySelectionType AssemblySelectionMode { get; set; }
        public selectionFilterType SelectionFilterMode { get; set; }
        public actionType ActionMode { get; set; }
        public ObjectManipulator ObjectManipulator { get; }
        public DisplayModeSettings Rendered { get; } = new DisplayModeSettings();
        public DisplayModeSettings Shaded { get; } = new DisplayModeSettings();
        public DisplayModeSettings Wireframe { get; } = new DisplayModeSettings();
        public rendererType Renderer { get; set; }
        public AmbientOcclusionSettings AmbientOcclusion { get; } = new AmbientOcclusionSettings();
        public ZoomSettings Zoom { get; } = new ZoomSettings();
        public ProgressBar ProgressBar { get; set; } = new ProgressBar();
        public ShortcutKeysSettings ShortcutKeys { get; set; } = new ShortcutKeysSettings();
        public BorderSettings ViewportBorder { get; } = new BorderSettings();
        public int ViewportsGap { get; set; }
        public waitCursorType WaitCursorMode { get; set; }
        public int MinimumFramerate { get; set; }
        public int CameraChangedFrequency { get; set; }
        public bool AccurateTransparency { get; set; }
        public bool AnimateCamera { get; set; }
        public bool AntiAliasing { get; set; }
        public bool AskForHardwareAcceleration { get; set; }
        public bool ShowFps { get; set; }
        public viewportLayoutType LayoutMode { get; set; }
        public Dictionary<cursorType, Cursor> CursorTypes { get; } = new Dictionary<cursorType, Cursor>();

        /// <summary>The block references around the entity last picked with GetItemUnderMouseCursor.</summary>
        public Stack<BlockReference> Parents { get; private set; } = new Stack<BlockReference>();

        /// <summary>Empties the model: all blocks but the (emptied) root, and the layers but the default one.</summary>
        public void Clear()
        {
            Blocks.Clear();
            Layers.Clear();
            TempEntities.Clear();
        }

        /// <summary>
        /// Both methods are empty here. The real control builds its toolbars and other on-screen
        /// elements for drawing, and fits the camera's near and far clipping planes to the scene.
        /// </summary>
        public void CompileUserInterfaceElements() { }
        public void AdjustNearAndFarPlanes() { }
        public void ZoomFit() { foreach (var v in Viewports) v.ZoomFit(); Invalidate(); }

        /// <summary>Puts a picture of the viewer on the clipboard.</summary>
        public void CopyToClipboardVector(bool ignored)
        {
            // The argument is ignored, and the picture is a bitmap of the control as painted here,
            // which is a flat outline. The real control places a vector image of the view on the
            // clipboard.
            using (var bmp = new Bitmap(Math.Max(1, Width), Math.Max(1, Height)))
            {
                DrawToBitmap(bmp, new Rectangle(0, 0, bmp.Width, bmp.Height));
                Clipboard.SetImage(bmp);
            }
        }

        /// <summary>Runs the work unit to its end on this thread, then raises WorkCompleted.</summary>
        public void DoWork(WorkUnit work)
        {
            work.DoWork(this);
            WorkCompleted?.Invoke(this, new WorkCompletedEventArgs(work));
        }

        internal void RaiseSelectionChanged() => SelectionChanged?.Invoke(this, EventArgs.Empty);

        /// <summary>Product of the parent references' transformations, outermost first.</summary>
        public Transformation GetStackTransformation(Stack<BlockReference> parents)
        {
            var t = new Transformation();
            if (parents == null) return t;
            // A Stack enumerates from its top (innermost) down, so the product is built from the bottom up.
            foreach (var br in parents.Reverse()) t = t * br.Transformation;
            return t;
        }

        public Point3D ScreenToWorld(System.Drawing.Point p) => ActiveViewport.ScreenToWorld(p);
        public bool ScreenToPlane(System.Drawing.Point p, Plane plane, out Point3D point) => ActiveViewport.ScreenToPlane(p, plane, out point);

        /// <summary>The nearest visible entity under the point: the top-level entity with AssemblySelectionMode None, otherwise the part itself with the references above it (Parents, top = innermost).</summary>
        public SelectedItem GetItemUnderMouseCursor(System.Drawing.Point p) => GetItemUnderMouseCursor(p, false);
        public SelectedItem GetItemUnderMouseCursor(System.Drawing.Point p, bool ignored)
        {
            var hit = ActiveViewport.Pick(p);
            if (hit == null) return null;
            var path = hit.Path;
            SelectedItem item;
            switch (AssemblySelectionMode)
            {
                case assemblySelectionType.None:
                    item = new SelectedItem(new Stack<BlockReference>(), path.Count > 0 ? (Entity)path[0] : hit.Entity);
                    break;
                default:
                    item = new SelectedItem(new Stack<BlockReference>(path), hit.Entity);
                    break;
            }
            Parents = item.Parents;
            return item;
        }

        /// <summary>Model vertices whose screen position lies within maxDistance pixels of the point, nearest first.</summary>
        public List<HitVertex> FindClosestVertices(System.Drawing.Point p, double maxDistance)
        {
            var r = new List<HitVertex>();
            var vp = ActiveViewport;
            foreach (var (e, t) in vp.Leaves())
            {
                var verts = e.Vertices;
                for (int i = 0; i < verts.Length; i++)
                {
                    if (verts[i] == null) continue;
                    var w = (Point3D)verts[i].Clone(); w.TransformBy(t);
                    var sf = vp.WorldToScreenF(w);
                    if (sf == null) continue;
                    var s = sf.Value;
                    double d = Math.Sqrt((s.X - p.X) * (s.X - p.X) + (s.Y - p.Y) * (s.Y - p.Y));
                    if (d <= maxDistance) r.Add(new HitVertex { Vertex = w, Index = i, Distance = d, Entity = e });
                }
            }
            r.Sort((a, b) => a.Distance.CompareTo(b.Distance));
            return r;
        }

        /// <summary>A left click picks in the select modes: the item under the cursor becomes the selection (Ctrl adds or removes it).</summary>
        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            bool box = ActionMode == actionType.SelectByBox || ActionMode == actionType.SelectVisibleByBox;
            if (e.Button == MouseButtons.Left && (ActionMode == actionType.SelectByPick || ActionMode == actionType.SelectVisibleByPick || (box && !boxDragged)))
            {
                var item = GetItemUnderMouseCursor(e.Location);
                bool ctrl = (ModifierKeys & Keys.Control) == Keys.Control;
                if (!ctrl) foreach (var b in Blocks) foreach (var en in b.Entities) en.Selected = false;
                if (item?.Item is Entity picked) picked.Selected = !(ctrl && picked.Selected);
                RaiseSelectionChanged();
                Invalidate();
            }
            Click?.Invoke(this, e);
        }

        System.Drawing.Point? boxStart;
        System.Drawing.Point boxEnd;
        bool boxDragged;

        /// <summary>
        /// In the box select modes a left drag selects the visible entities (with AssemblySelectionMode
        /// None the model's top-level ones, else the parts) that lie wholly in the dragged box; Ctrl adds
        /// them to the selection. A click without a drag picks.
        /// </summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            // the viewer takes the keys (the program's shortcut keys) once clicked
            if (!Focused) Focus();
            // Box selection is the only mouse action in this stub, and there is no wheel handler.
            // The real control also turns, pans and zooms the camera with the mouse buttons and
            // wheel set in its Rotate, Pan and Zoom settings.
            if (e.Button == MouseButtons.Left && (ActionMode == actionType.SelectByBox || ActionMode == actionType.SelectVisibleByBox)) boxStart = boxEnd = e.Location;
            base.OnMouseDown(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            if (boxStart != null) { boxEnd = e.Location; Invalidate(); }
            base.OnMouseMove(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            boxDragged = false;
            if (boxStart is System.Drawing.Point s && e.Button == MouseButtons.Left)
            {
                boxStart = null;
                var r = Rectangle.FromLTRB(Math.Min(s.X, e.X), Math.Min(s.Y, e.Y), Math.Max(s.X, e.X), Math.Max(s.Y, e.Y));
                boxDragged = r.Width > 2 || r.Height > 2;
                if (boxDragged)
                {
                    if ((ModifierKeys & Keys.Control) != Keys.Control) foreach (var b in Blocks) foreach (var en in b.Entities) en.Selected = false;
                    foreach (var en in EntitiesInBox(r)) en.Selected = true;
                    RaiseSelectionChanged();
                }
                Invalidate();
            }
            base.OnMouseUp(e);
        }

        IEnumerable<Entity> EntitiesInBox(Rectangle r)
        {
            var vp = ActiveViewport;
            bool Inside(IEnumerable<Point3D> pts, Transformation t) => pts.Where(p => p != null).All(p =>
            {
                var w = (Point3D)p.Clone(); w.TransformBy(t);
                var sc = vp.WorldToScreenF(w);
                return sc != null && r.Contains((int)Math.Round(sc.Value.X), (int)Math.Round(sc.Value.Y));
            });
            if (AssemblySelectionMode != assemblySelectionType.None)
                return vp.Leaves().Where(x => x.Item1.Selectable && x.Item1.BoxPoints().Any() && Inside(x.Item1.BoxPoints(), x.Item2)).Select(x => x.Item1).ToList();
            return Entities.Where(e => e.Visible && e.Selectable).Where(e =>
            {
                var parts = e is BlockReference ? vp.Leaves(new EntityList { e }) : new[] { (e, new Transformation()) };
                return parts.Any() && parts.All(x => Inside(x.Item1.BoxPoints(), x.Item2));
            }).ToList();
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            DoubleClick?.Invoke(this, e);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            foreach (var v in Viewports) v.Draw(e.Graphics);
            if (boxStart is System.Drawing.Point s)
                using (var pen = new Pen(Color.DimGray) { DashStyle = System.Drawing.Drawing2D.DashStyle.Dash })
                    e.Graphics.DrawRectangle(pen, Math.Min(s.X, boxEnd.X), Math.Min(s.Y, boxEnd.Y), Math.Abs(boxEnd.X - s.X), Math.Abs(boxEnd.Y - s.Y));
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            if (Viewports.Count == 1) { Viewports[0].Location = new System.Drawing.Point(0, 0); Viewports[0].Size = ClientSize; }
            Invalidate();
        }
    }

    /// <summary>The viewer control of the program's 3D views.</summary>
    public class Design : Workspace
    {
        public Design() { }
    }

    public class ViewportList : IEnumerable<Viewport>
    {
        readonly Workspace owner;
        readonly List<Viewport> items = new List<Viewport>();
        internal ViewportList(Workspace owner) { this.owner = owner; }
        public int Count => items.Count;
        public Viewport this[int i] => items[i];
        public void Add(Viewport v) { v.Owner = owner; items.Add(v); }
        public void RemoveAt(int i) => items.RemoveAt(i);
        public void Clear() => items.Clear();
        public IEnumerator<Viewport> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => items.GetEnumerator();
    }

    /// <summary>One view of the model with its camera. Screen points are relative to the control.</summary>
    public class Viewport : IViewport, ICloneable
    {
        internal Workspace Owner;
        public System.Drawing.Point Location { get; set; }
        public Size Size { get; set; } = new Size(400, 300);
        public BackgroundSettings Background { get; set; } = new BackgroundSettings();
        public Camera Camera { get; set; } = new Camera();
        public ToolBar[] ToolBars { get; set; } = { new ToolBar() };
        public ToolBar ToolBar => ToolBars.Length > 0 ? ToolBars[0] : (ToolBars = new[] { new ToolBar() })[0];
        public Legend[] Legends { get; set; } = new Legend[0];
        public Histogram Histogram { get; set; }
        public displayType DisplayMode { get; set; } = displayType.Rendered;
        public Grid[] Grids { get; set; } = { new Grid() };
        public Grid Grid => Grids.Length > 0 ? Grids[0] : (Grids = new[] { new Grid() })[0];
        public OriginSymbol[] OriginSymbols { get; set; } = { new OriginSymbol() };
        public OriginSymbol OriginSymbol => OriginSymbols.Length > 0 ? OriginSymbols[0] : (OriginSymbols = new[] { new OriginSymbol() })[0];
        public RotateSettings Rotate { get; set; } = new RotateSettings();
        public ZoomSettings Zoom { get; set; } = new ZoomSettings();
        public PanSettings Pan { get; set; } = new PanSettings();
        public NavigationSettings Navigation { get; set; }
        public CoordinateSystemIcon CoordinateSystemIcon { get; set; } = new CoordinateSystemIcon();
        public ViewCubeIcon ViewCubeIcon { get; set; } = new ViewCubeIcon();
        public viewType InitialView { get; set; } = viewType.Trimetric;
        public ScaleBar ScaleBar { get; set; } = new ScaleBar();

        public Viewport() { }
        public Viewport(System.Drawing.Point location, Size size, BackgroundSettings background, Camera camera, ToolBar[] toolBars, Legend[] legends,
            Histogram histogram, displayType displayMode, bool b1, bool b2, bool b3, Grid[] grids, OriginSymbol[] originSymbols, bool b4,
            RotateSettings rotate, ZoomSettings zoom, PanSettings pan, NavigationSettings navigation, CoordinateSystemIcon coordinateSystemIcon,
            ViewCubeIcon viewCubeIcon, viewType initialView, ScaleBar scaleBar)
        {
            Location = location; Size = size; Background = background; Camera = camera; ToolBars = toolBars; Legends = legends;
            Histogram = histogram; DisplayMode = displayMode; Grids = grids; OriginSymbols = originSymbols; Rotate = rotate; Zoom = zoom;
            Pan = pan; Navigation = navigation; CoordinateSystemIcon = coordinateSystemIcon; ViewCubeIcon = viewCubeIcon;
            InitialView = initialView; ScaleBar = scaleBar;
        }

        public object Clone()
        {
            var v = (Viewport)MemberwiseClone();
            v.Camera = (Camera)Camera.Clone();
            v.Owner = null;
            return v;
        }

        /// <summary>Turns the camera to a standard view of the target.</summary>
        public void SetView(viewType view)
        {
            // Camera frames as (right, up) pairs; the viewer looks along -(right x up).
            Vector3D r, u;
            switch (view)
            {
                case viewType.Top: r = Vector3D.AxisX; u = Vector3D.AxisY; break;
                case viewType.Bottom: r = Vector3D.AxisX; u = new Vector3D(0, -1, 0); break;
                case viewType.Front: r = Vector3D.AxisX; u = Vector3D.AxisZ; break;
                case viewType.Rear: r = new Vector3D(-1, 0, 0); u = Vector3D.AxisZ; break;
                case viewType.Left: r = new Vector3D(0, -1, 0); u = Vector3D.AxisZ; break;
                case viewType.Right: r = Vector3D.AxisY; u = Vector3D.AxisZ; break;
                // Every view not listed above gets this one frame here, isometric and dimetric
                // included. The real control turns the camera to a separate direction for each
                // standard view.
                default:
                    {
                        var back = new Vector3D(1, -1, 1); back.Normalize();
                        r = new Vector3D(1, 1, 0); r.Normalize();
                        u = Vector3D.Cross(back, r); u.Normalize();
                        break;
                    }
            }
            var z = Vector3D.Cross(r, u);
            var t = new Transformation(new Point3D(), r, u, z);
            Camera.Rotation = Camera.FromMatrix(t.Matrix);
            Owner?.Invalidate();
        }

        internal IEnumerable<(Entity, Transformation)> Leaves() => Owner == null ? Enumerable.Empty<(Entity, Transformation)>() : Leaves(Owner.Entities);
        internal IEnumerable<(Entity, Transformation)> Leaves(EntityList list) => Leaves(list, new Transformation(), 0);
        IEnumerable<(Entity, Transformation)> Leaves(EntityList list, Transformation t, int depth)
        {
            if (depth > 64) yield break;
            foreach (var e in list)
            {
                if (!e.Visible) continue;
                if (e is BlockReference br)
                {
                    if (!Owner.Blocks.Contains(br.BlockName)) continue;
                    foreach (var x in Leaves(Owner.Blocks[br.BlockName].Entities, t * br.Transformation, depth + 1)) yield return x;
                }
                else yield return (e, t);
            }
        }

        void ModelBox(out Point3D min, out Point3D max)
        {
            var pts = new List<Point3D>();
            foreach (var (e, t) in Leaves())
                foreach (var p in e.BoxPoints()) { if (p == null) continue; var q = new Point3D(p.X, p.Y, p.Z); q.TransformBy(t); pts.Add(q); }
            Utility.MinMax(pts, out min, out max);
        }

        /// <summary>Centres the camera on the model and sets its distance so the model fills the view.</summary>
        public void ZoomFit()
        {
            ModelBox(out var min, out var max);
            if (min == null) return;
            Camera.Target = Point3D.MidPoint(min, max);
            double radius = Math.Max(1, min.DistanceTo(max) / 2);
            double fov = Utility.DegToRad(Math.Max(1, Camera.FocalLength));
            // the field of view is the height's; a view narrower than high fits the width
            double aspect = Size.Width > 0 && Size.Height > 0 ? Math.Min(1, Size.Width / (double)Size.Height) : 1;
            double half = Math.Atan(aspect * Math.Tan(fov / 2));
            Camera.Distance = radius / Math.Sin(half);
            Owner?.Invalidate();
        }

        /// <summary>Moves the camera towards (positive) or away from (negative) its target.</summary>
        public void ZoomCamera(int amount) => ZoomCamera(new System.Drawing.Point(Size.Width / 2, Size.Height / 2), amount);
        public void ZoomCamera(System.Drawing.Point at, double amount)
        {
            // The wheel handler passes thousands per notch (e.g. 4320); that moves the camera about a fifth of the way.
            double f = Math.Exp(-amount * 5e-5);
            Camera.Distance = Math.Max(1e-3, Camera.Distance * f);
            Owner?.Invalidate();
        }

        public System.Drawing.Point ScreenToViewport(System.Drawing.Point p) => new System.Drawing.Point(p.X - Location.X, p.Y - Location.Y);

        /// <summary>Focal distance in pixels for the camera's field of view.</summary>
        double Focal => Size.Height / 2.0 / Math.Tan(Utility.DegToRad(Math.Max(1, Camera.FocalLength)) / 2);

        /// <summary>The ray from the eye through a control point, as a segment long enough to cross the model.</summary>
        internal Segment3D Ray(System.Drawing.Point p)
        {
            var v = ScreenToViewport(p);
            double x = v.X - Size.Width / 2.0, y = Size.Height / 2.0 - v.Y;
            var right = Camera.Axis(0); var up = Camera.Axis(1); var back = Camera.Axis(2);
            ModelBox(out var min, out var max);
            double reach = Camera.Distance * 4 + (min == null ? 0 : min.DistanceTo(max) * 2) + 1000;
            if (Camera.ProjectionMode == projectionType.Perspective)
            {
                var dir = right * x + up * y - back * Focal; dir.Normalize();
                var eye = Camera.Location;
                return new Segment3D(eye, eye + dir * reach);
            }
            double scale = Camera.Distance / Focal;
            var o = Camera.Target + right * (x * scale) + up * (y * scale);
            return new Segment3D(o + back * reach / 2, o - back * reach / 2);
        }

        /// <summary>The world point on the model under the control point, or Nothing where the ray meets no triangle.</summary>
        public Point3D ScreenToWorld(System.Drawing.Point p) => Pick(p)?.IntersectionPoint;

        /// <summary>Where the ray through a control point meets a plane; false when the ray runs parallel to it.</summary>
        public bool ScreenToPlane(System.Drawing.Point p, Plane plane, out Point3D point)
        {
            point = null;
            var ray = Ray(p);
            var d = new Vector3D(ray.P0, ray.P1);
            double den = Vector3D.Dot(d, plane.AxisZ);
            if (Math.Abs(den) < 1e-12) return false;
            double t = Vector3D.Dot(new Vector3D(ray.P0, plane.Origin), plane.AxisZ) / den;
            point = ray.P0 + d * t;
            return true;
        }

        internal class PickResult
        {
            public Entity Entity; public List<BlockReference> Path; public Point3D IntersectionPoint;
        }

        internal PickResult Pick(System.Drawing.Point p)
        {
            if (Owner == null) return null;
            var ray = Ray(p);
            PickResult best = null; double bestT = double.MaxValue;
            PickResult curve = null; double curvePx = double.MaxValue, curveT = 0;
            void Walk(EntityList list, Transformation t, List<BlockReference> path)
            {
                if (path.Count > 64) return;
                foreach (var e in list)
                {
                    if (!e.Visible) continue;
                    if (e is BlockReference br)
                    {
                        if (!Owner.Blocks.Contains(br.BlockName)) continue;
                        Walk(Owner.Blocks[br.BlockName].Entities, t * br.Transformation, new List<BlockReference>(path) { br });
                        continue;
                    }
                    if (!e.Selectable) continue;
                    if (e is CurveEntity || e is Entities.Point)
                    {
                        // Curves and points have no triangles: they are hit within a few pixels of their drawing.
                        var w = NearOnScreen(e, t, p, out double px);
                        if (w != null && px <= CurvePickPixels && (curve == null || px < curvePx))
                        {
                            curvePx = px; curveT = ray.Project(w);
                            curve = new PickResult { Entity = e, Path = path, IntersectionPoint = w };
                        }
                        continue;
                    }
                    var hits = e.FindClosestTriangle(t, ray);
                    if (hits.Count > 0 && hits[0].Parameter < bestT)
                    {
                        bestT = hits[0].Parameter;
                        best = new PickResult { Entity = e, Path = path, IntersectionPoint = hits[0].IntersectionPoint };
                    }
                }
            }
            Walk(Owner.Entities, new Transformation(), new List<BlockReference>());
            if (curve != null && (best == null || curveT <= bestT + 1e-3 || Seen(curve.IntersectionPoint, ray))) return curve;
            return best;
        }

        /// <summary>
        /// Whether a world point (a curve's, e.g. a line along the edge of a surface) is drawn in front of
        /// the triangles: no triangle meets the line of sight to it before it.
        /// </summary>
        bool Seen(Point3D w, Segment3D ray)
        {
            var dir = Camera.ProjectionMode == projectionType.Perspective ? new Vector3D(ray.P0, w) : new Vector3D(ray.P0, ray.P1);
            double l = Camera.ProjectionMode == projectionType.Perspective ? dir.Length : ray.Length / 2;
            if (l < 1e-9) return true;
            dir.Normalize();
            var sight = new Segment3D(w - dir * l, w + dir * l);
            bool hidden = false;
            void Walk(EntityList list, Transformation t, int depth)
            {
                if (depth > 64 || hidden) return;
                foreach (var e in list)
                {
                    if (!e.Visible) continue;
                    if (e is BlockReference br)
                    {
                        if (Owner.Blocks.Contains(br.BlockName)) Walk(Owner.Blocks[br.BlockName].Entities, t * br.Transformation, depth + 1);
                        continue;
                    }
                    if (!e.Selectable || e is CurveEntity || e is Entities.Point) continue;
                    var hits = e.FindClosestTriangle(t, sight);
                    if (hits.Count > 0 && hits[0].Parameter < 0.5 - 1e-3) { hidden = true; return; }
                }
            }
            Walk(Owner.Entities, new Transformation(), 0);
            return !hidden;
        }

        const double CurvePickPixels = 5;

        /// <summary>The world point of a curve or point entity nearest, on screen, to a control point, with that distance in pixels.</summary>
        Point3D NearOnScreen(Entity e, Transformation t, System.Drawing.Point p, out double px)
        {
            px = double.MaxValue;
            var pts = e is CurveEntity ce ? ce.Sample().ToList() : new List<Point3D> { ((Entities.Point)e).Position };
            var world = pts.Select(q => { var w = (Point3D)q.Clone(); w.TransformBy(t); return w; }).ToList();
            Point3D best = null;
            for (int i = 0; i < world.Count; i++)
            {
                var a = WorldToScreenF(world[i]);
                if (a == null) continue;
                if (i + 1 >= world.Count && world.Count > 1) break;
                var b = world.Count == 1 ? a : WorldToScreenF(world[i + 1]);
                if (b == null) continue;
                double dx = b.Value.X - a.Value.X, dy = b.Value.Y - a.Value.Y, len2 = dx * dx + dy * dy;
                double u = len2 < 1e-12 ? 0 : Math.Max(0, Math.Min(1, ((p.X - a.Value.X) * dx + (p.Y - a.Value.Y) * dy) / len2));
                double cx = a.Value.X + u * dx - p.X, cy = a.Value.Y + u * dy - p.Y, d = Math.Sqrt(cx * cx + cy * cy);
                if (d < px)
                {
                    px = d;
                    best = world.Count == 1 ? world[0] : world[i] + (world[i + 1] - world[i]) * u;
                }
            }
            return best;
        }

        /// <summary>Control point of a world point, or Nothing behind the eye.</summary>
        internal PointF? WorldToScreenF(Point3D w)
        {
            var d = w - Camera.Target;
            double x = Vector3D.Dot(d, Camera.Axis(0)), y = Vector3D.Dot(d, Camera.Axis(1)), z = Vector3D.Dot(d, Camera.Axis(2));
            double sx, sy;
            if (Camera.ProjectionMode == projectionType.Perspective)
            {
                double depth = Camera.Distance - z;
                if (depth <= 1e-6) return null;
                sx = x * Focal / depth; sy = y * Focal / depth;
            }
            else { double s = Focal / Camera.Distance; sx = x * s; sy = y * s; }
            return new PointF((float)(Location.X + Size.Width / 2.0 + sx), (float)(Location.Y + Size.Height / 2.0 - sy));
        }

        /// <summary>A plain outline of the model: each leaf entity's edges as thin lines.</summary>
        internal void Draw(System.Drawing.Graphics g)
        {
            var clip = new Rectangle(Location, Size);
            g.SetClip(clip);
            // Only the background fill and edge lines are drawn here. DisplayMode, Background,
            // Grids, OriginSymbols, ToolBars and ViewCubeIcon are never drawn, whereas the real
            // control renders the model in its display mode together with those screen elements.
            g.Clear(Color.FromArgb(245, 245, 245));
            int budget = 20000;
            var temp = Owner == null ? Enumerable.Empty<(Entity, Transformation)>() : Owner.TempEntities.Select(x => (x, new Transformation()));
            foreach (var (e, t) in Leaves().Concat(temp))
            {
                var c = e.Color.A == 0 ? Color.Gray : e.Color;
                using (var pen = new Pen(e.Selected ? Color.Magenta : c, 1))
                {
                    foreach (var tri in e.LocalTriangles())
                    {
                        if (--budget < 0) break;
                        DrawLine(g, pen, tri.A, tri.B, t); DrawLine(g, pen, tri.B, tri.C, t); DrawLine(g, pen, tri.C, tri.A, t);
                    }
                    if (e is CurveEntity ce)
                    {
                        Point3D prev = null;
                        foreach (var p in ce.Sample()) { if (prev != null) DrawLine(g, pen, prev, p, t); prev = p; }
                    }
                    else if (e is Entities.Point pt)
                    {
                        var w = (Point3D)pt.Position.Clone(); w.TransformBy(t);
                        var s = WorldToScreenF(w);
                        if (s != null) { g.DrawLine(pen, s.Value.X - 3, s.Value.Y, s.Value.X + 3, s.Value.Y); g.DrawLine(pen, s.Value.X, s.Value.Y - 3, s.Value.X, s.Value.Y + 3); }
                    }
                }
                if (budget < 0) break;
            }
            g.ResetClip();
        }

        void DrawLine(System.Drawing.Graphics g, Pen pen, Point3D a, Point3D b, Transformation t)
        {
            var p = (Point3D)a.Clone(); p.TransformBy(t);
            var q = (Point3D)b.Clone(); q.TransformBy(t);
            var s1 = WorldToScreenF(p); var s2 = WorldToScreenF(q);
            if (s1 == null || s2 == null) return;
            var v1 = s1.Value; var v2 = s2.Value;
            if (Math.Abs(v1.X) > 1e5 || Math.Abs(v1.Y) > 1e5 || Math.Abs(v2.X) > 1e5 || Math.Abs(v2.Y) > 1e5) return;
            g.DrawLine(pen, v1, v2);
        }
    }

    public class DisplayModeSettings
    {
        public bool ShowEdges { get; set; } = true;
        public bool ShowInternalWires { get; set; }
        public silhouettesDrawingType SilhouettesDrawingMode { get; set; }
        public shadowType ShadowMode { get; set; }
        public realisticShadowQualityType RealisticShadowQuality { get; set; }
        public bool PlanarReflections { get; set; }
        public bool EnvironmentMapping { get; set; }
        public Color EdgeColor { get; set; } = Color.Black;
        public edgeColorMethodType EdgeColorMethod { get; set; }
    }

    public class AmbientOcclusionSettings { public bool Enabled { get; set; } }
    public class BorderSettings { public Color Color { get; set; } }

    /// <summary>The gizmo that moves and turns the transformation it is enabled on. Mouse dragging is not
    /// simulated; its events are raised by the stand-in's owner only.</summary>
    public class ObjectManipulator
    {
        public enum styleType { Standard, Minimal }
        public enum actionType { None, Translate, Rotate, Scale }

        public class ObjectManipulatorEventArgs : EventArgs
        {
            public ObjectManipulatorEventArgs(actionType action) { ActionMode = action; }
            public actionType ActionMode { get; }
        }
        public delegate void ObjectManipulatorEventHandler(object sender, ObjectManipulatorEventArgs e);

        public class Handle { public bool Visible { get; set; } = true; }

        readonly Workspace owner;
        internal ObjectManipulator(Workspace owner) { this.owner = owner; }

        public event ObjectManipulatorEventHandler MouseDown;
        public event ObjectManipulatorEventHandler MouseDrag;
        public event ObjectManipulatorEventHandler MouseUp;

        public Transformation Transformation { get; set; } = new Transformation();
        public bool Visible { get; set; }
        public Handle Ball { get; } = new Handle();
        public Handle RotateX { get; } = new Handle();
        public Handle RotateY { get; } = new Handle();
        public Handle RotateZ { get; } = new Handle();
        public Handle TranslateX { get; } = new Handle();
        public Handle TranslateY { get; } = new Handle();
        public Handle TranslateZ { get; } = new Handle();
        public Color ArrowColorX { get; set; } = Color.Red;
        public Color ArrowColorY { get; set; } = Color.Green;
        public Color ArrowColorZ { get; set; } = Color.Blue;
        public bool Lighting { get; set; }
        public double Size { get; set; } = 10;
        public double RotationStep { get; set; }
        public double TranslationStep { get; set; }
        public styleType StyleMode { get; set; }
        public bool ShowDraggedItemOnly { get; set; }
        public bool ShowOriginalWhileEditing { get; set; }
        public bool ShowTransformationLabel { get; set; }

        /// <summary>Shows the gizmo at the given transformation.</summary>
        public void Enable(Transformation t, bool center)
        {
            // The center argument is ignored here. The real manipulator, given true, is placed at
            // the centre of the entities it is enabled on.
            Transformation = (Transformation)t.Clone();
            Visible = true;
        }

        /// <summary>Applies a move or turn to the gizmo's transformation and raises the drag events, as a mouse drag would.</summary>
        internal void Drag(Transformation delta, actionType action)
        {
            MouseDown?.Invoke(this, new ObjectManipulatorEventArgs(action));
            Transformation = delta * Transformation;
            MouseDrag?.Invoke(this, new ObjectManipulatorEventArgs(action));
            MouseUp?.Invoke(this, new ObjectManipulatorEventArgs(action));
        }
    }

    public class Grid
    {
        public bool Visible { get; set; } = true;
        public Plane Plane { get; set; } = Plane.XY;
        public Point2D Min { get; set; } = new Point2D(-100, -100);
        public Point2D Max { get; set; } = new Point2D(100, 100);
        public double Step { get; set; } = 10;
        public Color ColorAxisX { get; set; } = Color.Red;
        public Color ColorAxisY { get; set; } = Color.Green;
        public Color MajorLineColor { get; set; } = Color.Gray;
        public bool Lighting { get; set; }
        public Grid() { }
        public Grid(Point3D min, Point3D max, double step, Plane plane, params object[] designerSettings) : this((Point2D)min, (Point2D)max, step, plane) { }
        public Grid(Point2D min, Point2D max, double step, Plane plane, params object[] designerSettings)
        {
            Min = min; Max = max; Step = step; Plane = plane;
        }
    }

    public class ToolBar
    {
        public enum positionType { HorizontalTopLeft, HorizontalTopCenter, HorizontalTopRight, HorizontalBottomLeft, HorizontalBottomCenter, HorizontalBottomRight, VerticalTopLeft, LeftCenter, VerticalBottomLeft }
        public bool Visible { get; set; } = true;
        public List<ToolBarButton> Buttons { get; } = new List<ToolBarButton>();
        public positionType Position { get; set; }
        public ToolBar() { }
        public ToolBar(positionType position, bool visible, ToolBarButton[] buttons, params object[] designerSettings)
        {
            Position = position; Visible = visible; Buttons.AddRange(buttons);
            // Buttons are laid out in a row from the viewport's top-left corner, whatever Position
            // holds. The real toolbar is placed at the corner or edge that Position names.
            for (int i = 0; i < Buttons.Count; i++) Buttons[i].Rectangle = new Rectangle(5 + i * 28, 5, 26, 26);
        }
    }

    /// <summary>A toolbar button. Its Name is its designer caption without spaces (e.g. "ZoomFit").</summary>
    public class ToolBarButton
    {
        public enum styleType { PushButton, ToggleButton, DropDownButton, Separator }
        public string Name { get; set; }
        public string ToolTipText { get; set; }
        public styleType Style { get; set; }
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public Rectangle Rectangle { get; internal set; }
        public ToolBarButton(string toolTip, styleType style, bool visible, bool enabled)
        {
            ToolTipText = toolTip; Name = toolTip?.Replace(" ", ""); Style = style; Visible = visible; Enabled = enabled;
        }
    }
    public class HomeToolBarButton : ToolBarButton { public HomeToolBarButton(string t, styleType s, bool v, bool e) : base(t, s, v, e) { } }
    public class MagnifyingGlassToolBarButton : ToolBarButton { public MagnifyingGlassToolBarButton(string t, styleType s, bool v, bool e) : base(t, s, v, e) { } }
    public class ZoomWindowToolBarButton : ToolBarButton { public ZoomWindowToolBarButton(string t, styleType s, bool v, bool e) : base(t, s, v, e) { } }
    public class ZoomToolBarButton : ToolBarButton { public ZoomToolBarButton(string t, styleType s, bool v, bool e) : base(t, s, v, e) { } }
    public class PanToolBarButton : ToolBarButton { public PanToolBarButton(string t, styleType s, bool v, bool e) : base(t, s, v, e) { } }
    public class RotateToolBarButton : ToolBarButton { public RotateToolBarButton(string t, styleType s, bool v, bool e) : base(t, s, v, e) { } }
    public class ZoomFitToolBarButton : ToolBarButton { public ZoomFitToolBarButton(string t, styleType s, bool v, bool e) : base(t, s, v, e) { } }
    public class CancelToolBarButton : ToolBarButton { public CancelToolBarButton(string t, styleType s, bool v, bool e) : base(t, s, v, e) { } }

    // Designer-built settings: they take the designer's arguments and keep the few that are read back.
    public class Legend { public Legend(params object[] designerSettings) { } }
    public class Histogram { public Histogram(params object[] designerSettings) { } }
    public class ScaleBar { public ScaleBar() { } }
    public class CoordinateSystemIcon { public CoordinateSystemIcon(params object[] designerSettings) { } }
    public class BackgroundSettings { public BackgroundSettings(params object[] designerSettings) { } }
    public class NavigationSettings { public NavigationSettings(params object[] designerSettings) { } }
    public class ShortcutKeysSettings { public ShortcutKeysSettings(params Keys[] keys) { } }

    public class OriginSymbol
    {
        public bool Visible { get; set; } = true;
        public originSymbolStyleType StyleMode { get; set; }
        public int Size { get; set; } = 10;
        public OriginSymbol() { }
        public OriginSymbol(int size, originSymbolStyleType style, params object[] designerSettings) { Size = size; StyleMode = style; }
    }

    public class ViewCubeIcon
    {
        public coordinateSystemPositionType Position { get; set; } = coordinateSystemPositionType.TopRight;
        public bool Visible { get; set; } = true;
        public int Size { get; set; } = 120;
        public ViewCubeIcon() { }
        public ViewCubeIcon(coordinateSystemPositionType position, bool visible, params object[] designerSettings) { Position = position; Visible = visible; }
        /// <summary>The cube's rectangle in the viewport's corner, in control coordinates.</summary>
        public Rectangle GetBounds(Viewport viewport)
        {
            int s = Visible ? Size : 0;
            int x = Position == coordinateSystemPositionType.TopRight || Position == coordinateSystemPositionType.BottomRight ? viewport.Size.Width - s : 0;
            int y = Position == coordinateSystemPositionType.BottomLeft || Position == coordinateSystemPositionType.BottomRight ? viewport.Size.Height - s : 0;
            return new Rectangle(viewport.Location.X + x, viewport.Location.Y + y, s, s);
        }
    }

    public class MouseButton
    {
        public mouseButtonsZPR Button { get; }
        public modifierKeys Modifier { get; }
        public MouseButton(mouseButtonsZPR button, modifierKeys modifier) { Button = button; Modifier = modifier; }
    }

    public class RotateSettings
    {
        public MouseButton MouseButton { get; set; }
        public rotationType RotationMode { get; set; }
        public rotationCenterType RotationCenter { get; set; }
        public Point3D Center { get; set; } = new Point3D();
        public RotateSettings() { }
        public RotateSettings(MouseButton button, double step, bool enabled, double sensitivity, rotationType mode, rotationCenterType center, Point3D point, bool b = false)
        {
            MouseButton = button; RotationMode = mode; RotationCenter = center; Center = point;
        }
    }

    public class ZoomSettings
    {
        public zoomStyleType ZoomStyle { get; set; }
        public double Speed { get; set; } = 1;
        public ZoomSettings() { }
        public ZoomSettings(MouseButton button, int step, bool enabled, zoomStyleType style, params object[] designerSettings) { ZoomStyle = style; }
    }

    public class PanSettings
    {
        public MouseButton MouseButton { get; set; }
        public PanSettings() { }
        public PanSettings(MouseButton button, int step, bool enabled) { MouseButton = button; }
    }

    public class ProgressBar
    {
        public enum styleType { Circular, Linear, Continuous, None }
        public bool Visible { get; set; }
        public ProgressBar() { }
        public ProgressBar(styleType style, params object[] designerSettings) { }
    }
}
