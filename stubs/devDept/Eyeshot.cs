// Stand-in for the commercial 3D CAD control library (namespaces devDept.*), written from the way
// 021_Bridavel calls it. This file: devDept.Eyeshot, the model's containers (entity lists, blocks,
// layers, the document), the camera and the work units run by Design.DoWork.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using devDept.Eyeshot.Control;
using devDept.Eyeshot.Entities;
using devDept.Geometry;

namespace devDept
{
    public class WorkCompletedEventArgs : EventArgs
    {
        public WorkCompletedEventArgs(Eyeshot.WorkUnit workUnit) { WorkUnit = workUnit; }
        public Eyeshot.WorkUnit WorkUnit { get; }
    }
    public delegate void WorkCompletedEventHandler(object sender, WorkCompletedEventArgs e);
}

namespace devDept.Eyeshot
{
    public enum displayType { Wireframe, Shaded, Rendered, Flat, HiddenLines }
    public enum viewType { Top, Bottom, Front, Rear, Left, Right, Isometric, Dimetric, Trimetric, Other }
    public enum projectionType { Perspective, Orthographic, Parallel = Orthographic }
    public enum rotationType { Trackball, Turntable, AllAxes }
    public enum rotationCenterType { ModelCenter, Viewport, Point, CursorLocation }
    public enum zoomStyleType { Default, Standard, AtCursorLocation }
    public enum actionType { None, Rotate, Zoom, Pan, SelectByPick, SelectByBox, SelectVisibleByPick, SelectVisibleByBox }
    public enum edgeColorMethodType { SingleColor, EntityColor }
    public enum selectionFilterType { Entity, Vertex, Edge, Face, FilterBlock, UserDefined }
    public enum colorThemeType { Default, Light, Dark }
    public enum silhouettesDrawingType { None, Always, LastFrame }
    public enum shadowType { None, Planar, Realistic }
    public enum realisticShadowQualityType { None, Low, Medium, High }
    public enum viewportLayoutType { Single, Stacked, Triple, Quad, HorizontalDynamic, VerticalDynamic }

    /// <summary>A job run by Design.DoWork (file reading and writing).</summary>
    public abstract class WorkUnit
    {
        /// <summary>Runs the job to its end on the calling thread.</summary>
        public void DoWork() => DoWork(null);
        public abstract void DoWork(Workspace owner);
        public bool Result { get; protected set; }
    }

    /// <summary>A list of entities; a block's content or a model's top level.</summary>
    public class EntityList : List<Entity>
    {
        /// <summary>The blocks that this list's block references point at.</summary>
        internal BlockKeyedCollection Owner;
        internal Workspace Control;

        public EntityList() { }
        public EntityList(IEnumerable<Entity> items) : base(items) { }

        public new void Add(Entity e) { base.Add(e); }
        public void Add(Entity e, string layerName) { e.LayerName = layerName; base.Add(e); }
        public void Remove(IEnumerable<Entity> items) { foreach (var e in items.ToList()) base.Remove(e); }

        /// <summary>Regenerates the entities; block references get their bounding boxes.</summary>
        public void Regen() => Regen(null);
        public void Regen(RegenParams data)
        {
            var blocks = data?.Blocks ?? Owner;
            foreach (var e in this)
            {
                if (e is BlockReference br) { if (blocks != null) br.UpdateBoundingBox(new TraversalParams(blocks, null)); }
                else e.Regen(data ?? new RegenParams(0.1, null));
            }
        }
        /// <summary>
        /// Both RegenAllCurved overloads regenerate every entity in the list, including straight
        /// ones and block references, unlike Eyeshot, where the method targets curved entities
        /// only.
        /// </summary>
        public void RegenAllCurved() => Regen();
        /// <summary>
        /// Only chordalError is passed on here, as a RegenParams with the list's blocks, while
        /// angularTolerance and options are ignored; Eyeshot also uses the angular tolerance when
        /// it tessellates curves.
        /// </summary>
        public void RegenAllCurved(double chordalError, double angularTolerance, RegenOptions options) => Regen(new RegenParams(chordalError, Owner));

        public void ClearSelection() { foreach (var e in this) e.Selected = false; Control?.RaiseSelectionChanged(); }
        public void DeleteSelected() { RemoveAll(e => e.Selected); Control?.RaiseSelectionChanged(); }

        /// <summary>The entities themselves, with each block reference replaced by copies of its block's content placed by the reference.</summary>
        public Entity[] Explode(bool flag1 = false, bool flag2 = false)
        {
            var r = new List<Entity>();
            foreach (var e in this)
            {
                if (e is BlockReference br && Owner != null && Owner.Contains(br.BlockName))
                {
                    foreach (var inner in Owner[br.BlockName].Entities.Explode())
                    {
                        var c = (Entity)inner.Clone();
                        c.TransformBy(br.Transformation);
                        r.Add(c);
                    }
                }
                else r.Add(e);
            }
            return r.ToArray();
        }
    }

    public class Block : ICloneable
    {
        string name;
        public string Name { get => name; set => name = value; }
        public linearUnitsType Units { get; set; }
        public EntityList Entities { get; private set; } = new EntityList();

        public Block(string name) { this.name = name; }
        public Block(string name, linearUnitsType units) { this.name = name; Units = units; }

        public object Clone()
        {
            var b = new Block(name, Units);
            foreach (var e in Entities) b.Entities.Add((Entity)e.Clone());
            return b;
        }
        internal void Attach(BlockKeyedCollection owner) { Entities.Owner = owner; }
    }

    /// <summary>The blocks of a model by name (names may change after adding, so look-up is by the current name).</summary>
    public class BlockKeyedCollection : IEnumerable<Block>
    {
        readonly List<Block> items = new List<Block>();
        public string RootBlockName { get; set; } = "RootBlock";

        public BlockKeyedCollection() { }
        /// <summary>A collection holding the same blocks (for writers).</summary>
        public BlockKeyedCollection(BlockKeyedCollection other) { items.AddRange(other.items); RootBlockName = other.RootBlockName; }

        public int Count => items.Count;
        public Block this[int i] { get => items[i]; set { items[i] = value; value?.Attach(this); } }
        public Block this[string name]
        {
            get
            {
                var b = items.FirstOrDefault(x => x.Name == name);
                if (b == null) throw new KeyNotFoundException("No block named '" + name + "'.");
                return b;
            }
        }
        public bool Contains(string name) => name != null && items.Any(x => x.Name == name);
        public bool Contains(Block b) => b != null && (items.Contains(b) || Contains(b.Name));
        public void Add(Block b)
        {
            if (Contains(b.Name)) throw new ArgumentException("A block named '" + b.Name + "' is already in the collection.");
            items.Add(b); b.Attach(this);
        }
        public bool Remove(string name) { var b = items.FirstOrDefault(x => x.Name == name); return b != null && items.Remove(b); }
        public bool Remove(Block b) => items.Remove(b);
        public void RemoveAt(int i) => items.RemoveAt(i);
        public int IndexOf(string name) => items.FindIndex(x => x.Name == name);
        /// <summary>Removes every block but the root, whose entities are emptied.</summary>
        public void Clear()
        {
            var root = items.FirstOrDefault(x => x.Name == RootBlockName);
            items.Clear();
            if (root != null) { root.Entities.Clear(); items.Add(root); }
        }
        public IEnumerator<Block> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => items.GetEnumerator();
    }

    public class Layer
    {
        public string Name { get; set; }
        public Color Color { get; set; } = Color.Black;
        public bool Visible { get; set; } = true;
        public float LineWeight { get; set; } = 1;
        public Layer(string name) { Name = name; }
        public Layer(string name, Color color) { Name = name; Color = color; }
    }

    public class LayerKeyedCollection : IEnumerable<Layer>
    {
        readonly List<Layer> items = new List<Layer>();
        public LayerKeyedCollection() { Add("Default"); }
        public LayerKeyedCollection(IEnumerable<Layer> layers) { foreach (var l in layers) items.Add(new Layer(l.Name, l.Color) { Visible = l.Visible, LineWeight = l.LineWeight }); }
        public int Count => items.Count;
        public Layer this[int i] => items[i];
        public Layer this[string name] => items.First(x => x.Name == name);
        public bool Contains(string name) => items.Any(x => x.Name == name);
        public int Add(string name) => Add(new Layer(name));
        public int Add(string name, Color color) => Add(new Layer(name, color));
        public int Add(Layer l)
        {
            int i = items.FindIndex(x => x.Name == l.Name);
            if (i >= 0) return i;
            items.Add(l); return items.Count - 1;
        }
        public void Clear() { items.Clear(); Add("Default"); }
        public IEnumerator<Layer> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => items.GetEnumerator();
    }

    /// <summary>What a model holds: its blocks (with the root block's entities) and layers.</summary>
    public class Document
    {
        public BlockKeyedCollection Blocks { get; internal set; }
        public LayerKeyedCollection Layers { get; internal set; }
        public EntityList Entities => Blocks[Blocks.RootBlockName].Entities;
    }

    /// <summary>An entity found under the mouse, with the block references it sits in (outermost at the bottom).</summary>
    public class SelectedItem
    {
        public SelectedItem(Stack<BlockReference> parents, object item) { Parents = parents ?? new Stack<BlockReference>(); Item = item; }
        public object Item { get; }
        public Stack<BlockReference> Parents { get; }
        public void Select(Workspace w, bool value) { if (Item is Entity e) e.Selected = value; }
    }

    public class RegenParams
    {
        public double ChordalError { get; }
        public object Owner { get; }
        public RegenParams(double chordalError) : this(chordalError, null) { }
        public RegenParams(double chordalError, object owner) { ChordalError = chordalError; Owner = owner; }
        internal BlockKeyedCollection Blocks => Owner as BlockKeyedCollection ?? (Owner as Workspace)?.Blocks ?? (Owner as Document)?.Blocks;
    }

    public class RegenOptions { }

    public class TraversalParams
    {
        public BlockKeyedCollection Blocks { get; }
        public Transformation Transformation { get; }
        public TraversalParams(BlockKeyedCollection blocks, Transformation transformation) { Blocks = blocks; Transformation = transformation; }
    }

    /// <summary>The viewer's camera: it looks at Target from Distance, turned by Rotation.</summary>
    public class Camera : ICloneable
    {
        public enum perspectiveFitType { Accurate, Zoom, Quick }
        public enum navigationType { Default, Walk, Fly }

        public Point3D Target { get; set; } = new Point3D();
        public double Distance { get; set; } = 500;
        public Quaternion Rotation { get; set; } = new Quaternion();
        public projectionType ProjectionMode { get; set; } = projectionType.Perspective;
        public double FocalLength { get; set; } = 40;
        public double ZoomFactor { get; set; } = 1;
        public double NearPlaneDistanceFactor { get; set; } = 0.001;

        public Camera() { }
        public Camera(Point3D target, double distance, Quaternion rotation, projectionType projection, double focalLength, double zoomFactor, bool ignored, double nearPlaneFactor)
        {
            Target = target; Distance = distance; Rotation = rotation; ProjectionMode = projection;
            FocalLength = focalLength; ZoomFactor = zoomFactor; NearPlaneDistanceFactor = nearPlaneFactor;
        }

        /// <summary>The camera's axes in world coordinates: the rotated X (right), Y (up) and Z (towards the viewer).</summary>
        internal Transformation Frame
        {
            get
            {
                var q = Rotation; double x = q.X, y = q.Y, z = q.Z, w = q.W;
                double n = Math.Sqrt(x * x + y * y + z * z + w * w); if (n == 0) { w = 1; n = 1; }
                x /= n; y /= n; z /= n; w /= n;
                var t = new Transformation();
                t.Matrix[0, 0] = 1 - 2 * (y * y + z * z); t.Matrix[0, 1] = 2 * (x * y - z * w); t.Matrix[0, 2] = 2 * (x * z + y * w);
                t.Matrix[1, 0] = 2 * (x * y + z * w); t.Matrix[1, 1] = 1 - 2 * (x * x + z * z); t.Matrix[1, 2] = 2 * (y * z - x * w);
                t.Matrix[2, 0] = 2 * (x * z - y * w); t.Matrix[2, 1] = 2 * (y * z + x * w); t.Matrix[2, 2] = 1 - 2 * (x * x + y * y);
                return t;
            }
        }
        internal Vector3D Axis(int i) { var m = Frame.Matrix; return new Vector3D(m[0, i], m[1, i], m[2, i]); }

        /// <summary>The eye position: Distance back from the target along the view axis. Setting it keeps the target and turns the camera towards it.</summary>
        public Point3D Location
        {
            get => Target + Axis(2) * Distance;
            set
            {
                var back = new Vector3D(Target, value);
                double d = back.Length;
                if (d == 0) return;
                Distance = d; back.Normalize();
                var t = new Transformation(); t.Rotation(Axis(2), back, new Point3D());
                var f = t * Frame;
                Rotation = FromMatrix(f.Matrix);
            }
        }

        internal static Quaternion FromMatrix(double[,] m)
        {
            double tr = m[0, 0] + m[1, 1] + m[2, 2];
            double x, y, z, w;
            if (tr > 0) { double s = Math.Sqrt(tr + 1) * 2; w = s / 4; x = (m[2, 1] - m[1, 2]) / s; y = (m[0, 2] - m[2, 0]) / s; z = (m[1, 0] - m[0, 1]) / s; }
            else if (m[0, 0] > m[1, 1] && m[0, 0] > m[2, 2]) { double s = Math.Sqrt(1 + m[0, 0] - m[1, 1] - m[2, 2]) * 2; w = (m[2, 1] - m[1, 2]) / s; x = s / 4; y = (m[0, 1] + m[1, 0]) / s; z = (m[0, 2] + m[2, 0]) / s; }
            else if (m[1, 1] > m[2, 2]) { double s = Math.Sqrt(1 + m[1, 1] - m[0, 0] - m[2, 2]) * 2; w = (m[0, 2] - m[2, 0]) / s; x = (m[0, 1] + m[1, 0]) / s; y = s / 4; z = (m[1, 2] + m[2, 1]) / s; }
            else { double s = Math.Sqrt(1 + m[2, 2] - m[0, 0] - m[1, 1]) * 2; w = (m[1, 0] - m[0, 1]) / s; x = (m[0, 2] + m[2, 0]) / s; y = (m[1, 2] + m[2, 1]) / s; z = s / 4; }
            return new Quaternion(x, y, z, w);
        }

        public object Clone() => new Camera((Point3D)Target.Clone(), Distance, Rotation.Clone(), ProjectionMode, FocalLength, ZoomFactor, false, NearPlaneDistanceFactor);
    }

    public interface IViewport
    {
        Camera Camera { get; set; }
        void ZoomFit();
    }
}
