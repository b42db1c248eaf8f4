// Stand-in for the commercial 3D CAD control library (namespaces devDept.*), written from the way
// 021_Bridavel calls it. This file: devDept.Eyeshot.Entities, the model's entities with their real
// geometry (meshes with vertices and triangles, solids of faces and edges swept from regions, lines,
// arcs, curves, marks, block references), bounding boxes, transformations and the triangle hits the
// program reads back.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using devDept.Geometry;

namespace devDept.Eyeshot.Entities
{
    public enum colorMethodType { byLayer, byEntity, byParent }

    public abstract class Entity : ICloneable, IDisposable
    {
        public object EntityData { get; set; }
        public Color Color { get; set; } = Color.Black;
        public colorMethodType ColorMethod { get; set; } = colorMethodType.byLayer;
        public bool Visible { get; set; } = true;
        public bool Selected { get; set; }
        public bool Selectable { get; set; } = true;
        public string LayerName { get; set; } = "Default";
        public float LineWeight { get; set; } = 1;
        public colorMethodType LineWeightMethod { get; set; } = colorMethodType.byLayer;

        /// <summary>The defining points of the entity, in its own coordinates.</summary>
        public virtual Point3D[] Vertices { get; set; } = new Point3D[0];

        /// <summary>Points whose min/max give the bounding box.</summary>
        internal virtual IEnumerable<Point3D> BoxPoints() => Vertices;

        Point3D boxMin, boxMax;
        public Point3D BoxMin { get { UpdateBox(); return boxMin; } }
        public Point3D BoxMax { get { UpdateBox(); return boxMax; } }
        public Size3D BoxSize { get { UpdateBox(); return boxMin == null ? new Size3D() : new Size3D(boxMax.X - boxMin.X, boxMax.Y - boxMin.Y, boxMax.Z - boxMin.Z); } }
        internal virtual void UpdateBox() { Utility.MinMax(BoxPoints(), out boxMin, out boxMax); }
        internal void SetBox(Point3D min, Point3D max) { boxMin = min; boxMax = max; }

        public virtual void Regen(double chordalErr) { }
        public virtual void Regen(RegenParams data) { Regen(0.1); }

        /// <summary>Transforms the entity's geometry by t.</summary>
        public virtual void TransformBy(Transformation t)
        {
            foreach (var p in Vertices) p.TransformBy(t);
        }
        public void Translate(double dx, double dy, double dz = 0)
        {
            var t = new Transformation(); t.Translation(dx, dy, dz); TransformBy(t);
        }
        public void Translate(Vector3D v) => Translate(v.X, v.Y, v.Z);
        public void Rotate(double angle, Vector3D axis) => Rotate(angle, axis, new Point3D());
        public void Rotate(double angle, Vector3D axis, Point3D center)
        {
            var t = new Transformation(); t.Rotation(angle, axis, center); TransformBy(t);
        }
        /// <summary>Uniform scaling about the origin.</summary>
        public void Scale(double factor) => TransformBy(new Transformation(factor));

        public virtual object Clone()
        {
            var e = (Entity)MemberwiseClone();
            e.Vertices = Vertices.Select(p => p == null ? null : Point3D.Copy(p)).ToArray();
            e.boxMin = null; e.boxMax = null;
            e.CopyDeep();
            return e;
        }
        /// <summary>Copies what MemberwiseClone shares besides Vertices.</summary>
        internal virtual void CopyDeep() { }

        public void Dispose() { }

        /// <summary>Triangles in local coordinates, as (a, b, c, face index, triangle index).</summary>
        internal virtual IEnumerable<Tri> LocalTriangles() { yield break; }

        /// <summary>The triangles crossed by the segment, the entity being placed by trans (its stack transformation).
        /// The segment is taken into the entity's own coordinates, so the triangles are not moved.</summary>
        public IList<HitTriangle> FindClosestTriangle(Transformation trans, Segment3D seg)
        {
            var hits = new List<HitTriangle>();
            Point3D p0 = Point3D.Copy(seg.P0), p1 = Point3D.Copy(seg.P1);
            Transformation inv = null;
            if (trans != null)
            {
                inv = (Transformation)trans.Clone();
                try { inv.Invert(); } catch (InvalidOperationException) { return hits; }
                p0.TransformBy(inv); p1.TransformBy(inv);
            }
            foreach (var t in LocalTriangles())
            {
                if (Tess.SegmentTriangle(p0, p1, t.A, t.B, t.C, out var ip, out var param))
                {
                    if (trans != null) ip.TransformBy(trans);
                    hits.Add(new HitTriangle { IntersectionPoint = ip, TriangleIndex = t.Index, FaceIndex = t.Face, Parameter = param, Entity = this });
                }
            }
            hits.Sort((x, y) => x.Parameter.CompareTo(y.Parameter));
            return hits;
        }

        internal virtual string TypeName => GetType().Name;
    }

    internal struct Tri
    {
        public Point3D A, B, C; public int Face, Index;
        public Tri(Point3D a, Point3D b, Point3D c, int face, int index) { A = a; B = b; C = c; Face = face; Index = index; }
    }

    /// <summary>Size of a bounding box.</summary>
    public class Size3D
    {
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
        public Size3D() { }
        public Size3D(double x, double y, double z) { X = x; Y = y; Z = z; }
        public double Max => Math.Max(X, Math.Max(Y, Z));
    }

    public class HitTriangle
    {
        public Point3D IntersectionPoint { get; set; }
        public int TriangleIndex { get; set; }
        public int FaceIndex { get; set; }
        public double Parameter { get; set; }
        public Entity Entity { get; set; }
        public HitTriangle() { }
    }

    public class HitVertex
    {
        public Point3D Vertex { get; set; }
        public int Index { get; set; }
        public double Distance { get; set; }
        public Entity Entity { get; set; }
    }

    /// <summary>A triangle mesh.</summary>
    public class Mesh : Entity
    {
        public enum natureType { Plain, Smooth, ColorPlain, ColorSmooth, MulticolorPlain, MulticolorSmooth, RichPlain, RichSmooth, NormalSmooth, RoundedFlatShaded }
        public enum edgeStyleType { None, Sharp, Free, Boundaries }

        public IndexTriangle[] Triangles { get; set; } = new IndexTriangle[0];
        internal natureType Nature = natureType.Smooth;
        public edgeStyleType EdgeStyle { get; set; } = edgeStyleType.Sharp;

        public Mesh() { }
        public Mesh(int vertexCount, int triangleCount, natureType nature)
        {
            Vertices = new Point3D[vertexCount];
            Triangles = new IndexTriangle[triangleCount];
            Nature = nature;
        }
        public Mesh(IEnumerable<Point3D> vertices, IEnumerable<IndexTriangle> triangles)
        {
            Vertices = vertices.Select(p => new Point3D(p.X, p.Y, p.Z)).ToArray();
            Triangles = triangles.Select(t => (IndexTriangle)t.Clone()).ToArray();
        }
        public Mesh(IEnumerable<Point3D> vertices, IEnumerable<IndexTriangle> triangles, natureType nature) : this(vertices, triangles) { Nature = nature; }

        internal override void CopyDeep() { Triangles = Triangles.Select(t => (IndexTriangle)t?.Clone()).ToArray(); }

        internal override IEnumerable<Tri> LocalTriangles()
        {
            for (int i = 0; i < Triangles.Length; i++)
            {
                var t = Triangles[i];
                if (t == null) continue;
                yield return new Tri(Vertices[t.V1], Vertices[t.V2], Vertices[t.V3], 0, i);
            }
        }

        /// <summary>Box with one corner at the origin, extending along +X, +Y, +Z.</summary>
        public static Mesh CreateBox(double width, double depth, double height) => CreateBox(width, depth, height, natureType.Smooth);
        public static Mesh CreateBox(double width, double depth, double height, natureType nature)
        {
            var v = new List<Point3D>();
            for (int i = 0; i < 8; i++) v.Add(new Point3D((i & 1) != 0 ? width : 0, (i & 2) != 0 ? depth : 0, (i & 4) != 0 ? height : 0));
            // Each face as a quad of corner indices, wound counter-clockwise seen from outside.
            int[][] quads = { new[] { 0, 2, 3, 1 }, new[] { 4, 5, 7, 6 }, new[] { 0, 1, 5, 4 }, new[] { 2, 6, 7, 3 }, new[] { 0, 4, 6, 2 }, new[] { 1, 3, 7, 5 } };
            var t = new List<IndexTriangle>();
            foreach (var q in quads) { t.Add(new IndexTriangle(q[0], q[1], q[2])); t.Add(new IndexTriangle(q[0], q[2], q[3])); }
            return new Mesh(v, t, nature);
        }

        /// <summary>Cylinder of the given radius on the XY plane, from z = 0 to z = height.</summary>
        public static Mesh CreateCylinder(double radius, double height, int slices) => CreateCylinder(radius, height, slices, natureType.Smooth);
        public static Mesh CreateCylinder(double radius, double height, int slices, natureType nature) => CreateCone(radius, radius, height, slices, nature);

        /// <summary>Frustum from bottom radius r1 at z = 0 to top radius r2 at z = height.</summary>
        public static Mesh CreateCone(double r1, double r2, double height, int slices) => CreateCone(r1, r2, height, slices, natureType.Smooth);
        public static Mesh CreateCone(double r1, double r2, double height, int slices, natureType nature)
        {
            if (slices < 3) slices = 3;
            var v = new List<Point3D>();
            var t = new List<IndexTriangle>();
            for (int i = 0; i < slices; i++)
            {
                double a = 2 * Math.PI * i / slices;
                v.Add(new Point3D(r1 * Math.Cos(a), r1 * Math.Sin(a), 0));
                v.Add(new Point3D(r2 * Math.Cos(a), r2 * Math.Sin(a), height));
            }
            int cb = v.Count; v.Add(new Point3D(0, 0, 0));
            int ct = v.Count; v.Add(new Point3D(0, 0, height));
            for (int i = 0; i < slices; i++)
            {
                int j = (i + 1) % slices;
                int b0 = 2 * i, t0 = 2 * i + 1, b1 = 2 * j, t1 = 2 * j + 1;
                t.Add(new IndexTriangle(b0, b1, t1)); t.Add(new IndexTriangle(b0, t1, t0));
                t.Add(new IndexTriangle(cb, b1, b0)); t.Add(new IndexTriangle(ct, t0, t1));
            }
            return new Mesh(v, t, nature);
        }

        /// <summary>Sphere of the given radius centred on the origin.</summary>
        public static Mesh CreateSphere(double radius, int slices, int stacks) => CreateSphere(radius, slices, stacks, natureType.Smooth);
        public static Mesh CreateSphere(double radius, int slices, int stacks, natureType nature)
        {
            if (slices < 3) slices = 3; if (stacks < 2) stacks = 2;
            var v = new List<Point3D> { new Point3D(0, 0, -radius) };
            for (int k = 1; k < stacks; k++)
            {
                double phi = -Math.PI / 2 + Math.PI * k / stacks;
                for (int i = 0; i < slices; i++)
                {
                    double a = 2 * Math.PI * i / slices;
                    v.Add(new Point3D(radius * Math.Cos(phi) * Math.Cos(a), radius * Math.Cos(phi) * Math.Sin(a), radius * Math.Sin(phi)));
                }
            }
            int top = v.Count; v.Add(new Point3D(0, 0, radius));
            var t = new List<IndexTriangle>();
            for (int i = 0; i < slices; i++) t.Add(new IndexTriangle(0, 1 + (i + 1) % slices, 1 + i));
            for (int k = 0; k < stacks - 2; k++)
                for (int i = 0; i < slices; i++)
                {
                    int a = 1 + k * slices + i, b = 1 + k * slices + (i + 1) % slices;
                    int c = a + slices, d = b + slices;
                    t.Add(new IndexTriangle(a, b, d)); t.Add(new IndexTriangle(a, d, c));
                }
            int last = 1 + (stacks - 2) * slices;
            for (int i = 0; i < slices; i++) t.Add(new IndexTriangle(top, last + i, last + (i + 1) % slices));
            return new Mesh(v, t, nature);
        }

        /// <summary>Arrow along +X from the origin: a shaft (radius, length) and a head (radius, length).</summary>
        public static Mesh CreateArrow(double shaftRadius, double shaftLength, double headRadius, double headLength, int slices, natureType nature)
        {
            var shaft = CreateCone(shaftRadius, shaftRadius, shaftLength, slices, nature);
            var head = CreateCone(headRadius, 0, headLength, slices, nature);
            head.Translate(0, 0, shaftLength);
            shaft.MergeWith(head, false, false);
            shaft.Rotate(Math.PI / 2, Vector3D.AxisY);
            return shaft;
        }

        /// <summary>Appends the other mesh's vertices and triangles.</summary>
        public void MergeWith(Mesh other, bool weldNow = false, bool checkOrientation = false)
        {
            int n = Vertices.Length;
            Vertices = Vertices.Concat(other.Vertices.Select(Point3D.Copy)).ToArray();
            Triangles = Triangles.Concat(other.Triangles.Where(t => t != null).Select(t => { var c = (IndexTriangle)t.Clone(); c.V1 += n; c.V2 += n; c.V3 += n; return c; })).ToArray();
            if (weldNow) Weld();
        }

        /// <summary>Joins vertices closer than the tolerance and drops triangles that collapse; only the vertices the triangles use stay.</summary>
        public void Weld(double tolerance = 1e-6, bool keepDegenerate = false)
        {
            var map = new int[Vertices.Length];
            var kept = new List<Point3D>();
            var grid = new Dictionary<(long, long, long), List<int>>();
            double cell = Math.Max(tolerance, 1e-9) * 2;
            for (int i = 0; i < Vertices.Length; i++)
            {
                var p = Vertices[i];
                var key = ((long)Math.Floor(p.X / cell), (long)Math.Floor(p.Y / cell), (long)Math.Floor(p.Z / cell));
                int found = -1;
                for (long dx = -1; dx <= 1 && found < 0; dx++)
                    for (long dy = -1; dy <= 1 && found < 0; dy++)
                        for (long dz = -1; dz <= 1 && found < 0; dz++)
                            if (grid.TryGetValue((key.Item1 + dx, key.Item2 + dy, key.Item3 + dz), out var list))
                                foreach (int k in list) if (Point3D.Distance(kept[k], p) <= tolerance) { found = k; break; }
                if (found < 0)
                {
                    found = kept.Count; kept.Add(p);
                    if (!grid.TryGetValue(key, out var l)) grid[key] = l = new List<int>();
                    l.Add(found);
                }
                map[i] = found;
            }
            var tris = new List<IndexTriangle>();
            foreach (var t in Triangles)
            {
                if (t == null) continue;
                t.V1 = map[t.V1]; t.V2 = map[t.V2]; t.V3 = map[t.V3];
                if (keepDegenerate || (t.V1 != t.V2 && t.V2 != t.V3 && t.V1 != t.V3)) tris.Add(t);
            }
            if (tris.Count > 0)
            {
                var used = new Dictionary<int, int>();
                int Use(int v) { if (!used.TryGetValue(v, out int k)) used[v] = k = used.Count; return k; }
                foreach (var t in tris) { t.V1 = Use(t.V1); t.V2 = Use(t.V2); t.V3 = Use(t.V3); }
                kept = used.OrderBy(u => u.Value).Select(u => kept[u.Key]).ToList();
            }
            Vertices = kept.ToArray();
            Triangles = tris.ToArray();
        }

        public void BuildOctree(int depth) { }

        /// <summary>Ray parity test: a closed mesh holds the point when a ray from it crosses an odd number of triangles.</summary>
        public bool IsPointInside(Point3D p) => Tess.IsInside(LocalTriangles(), p);

        /// <summary>
        /// Cuts the mesh by the plane: a triangle that crosses it is cut at it and each part goes to its
        /// side (pieces: behind the plane, in front of it); with closeOpenings each closed outline of the
        /// cut gets a flat cap on both pieces (an outline inside another is a hole of that cap).
        /// </summary>
        public bool SplitBy(Plane plane, bool closeOpenings, out Mesh[] pieces)
        {
            var front = new List<Point3D[]>(); var back = new List<Point3D[]>(); var cuts = new List<Point3D[]>();
            foreach (var t in LocalTriangles()) Tess.Cut(t.A, t.B, t.C, plane, front, back, cuts);
            if (front.Count == 0 || back.Count == 0) { pieces = new Mesh[0]; return false; }
            if (closeOpenings) Tess.Caps(cuts, plane, front, back);
            pieces = new[] { Part(back), Part(front) };
            return true;
        }

        internal Mesh Part(List<Point3D[]> tris)
        {
            var m = new Mesh(tris.SelectMany(t => t), Enumerable.Range(0, tris.Count).Select(i => new IndexTriangle(3 * i, 3 * i + 1, 3 * i + 2)), Nature)
            { Color = Color, ColorMethod = ColorMethod, LayerName = LayerName, EntityData = EntityData };
            m.Weld(1e-9, false);
            return m;
        }
    }

    /// <summary>A tessellated surface (vertices and triangles).</summary>
    public class Surface : Mesh
    {
        public Surface() { }
    }

    /// <summary>A solid as faces, each face kept as its own triangle set, and its edges as curves.</summary>
    public class Brep : Entity
    {
        public class Face
        {
            internal Mesh Tess = new Mesh();
            // How Regen makes the face from the edges as they are then: the flat area inside the loop of
            // edges E (Kind 0), the strip between edges E[0] and E[1] (1), or edge E[0] turned through Angle
            // about the axis Axis[0]-Axis[1] (2); Flip turns it over. A face of a split (-1) keeps its triangles.
            internal int Kind = -1;
            internal int[] E;
            internal Point3D[] Axis;
            internal double Angle;
            internal bool Flip;
            internal Face Copy() { var f = (Face)MemberwiseClone(); f.Tess = (Mesh)Tess.Clone(); f.Axis = Axis?.Select(Point3D.Copy).ToArray(); return f; }
            public Mesh ConvertToMesh(Mesh.natureType nature = Mesh.natureType.Smooth, object options = null, bool weld = false, double tol = 0)
            {
                var m = (Mesh)Tess.Clone(); m.Nature = nature; return m;
            }
        }
        public class Edge
        {
            public ICurve Curve { get; set; }
        }

        public Face[] Faces { get; set; } = new Face[0];
        public Edge[] Edges { get; set; } = new Edge[0];

        public override Point3D[] Vertices
        {
            get => Faces.SelectMany(f => f.Tess.Vertices).ToArray();
            set { }
        }

        internal override IEnumerable<Tri> LocalTriangles()
        {
            for (int f = 0; f < Faces.Length; f++)
                foreach (var t in Faces[f].Tess.LocalTriangles()) yield return new Tri(t.A, t.B, t.C, f, t.Index);
        }

        public override void TransformBy(Transformation t)
        {
            foreach (var f in Faces) { f.Tess.TransformBy(t); if (f.Axis != null) foreach (var p in f.Axis) p.TransformBy(t); }
            foreach (var e in Edges) (e.Curve as Entity)?.TransformBy(t);
            // a mirroring turns the faces inside out: they are turned back
            var m = t.Matrix;
            double det = m[0, 0] * (m[1, 1] * m[2, 2] - m[1, 2] * m[2, 1]) - m[0, 1] * (m[1, 0] * m[2, 2] - m[1, 2] * m[2, 0]) + m[0, 2] * (m[1, 0] * m[2, 1] - m[1, 1] * m[2, 0]);
            if (det < 0)
                foreach (var f in Faces)
                {
                    f.Flip = !f.Flip; f.Angle = -f.Angle;
                    foreach (var tr in f.Tess.Triangles) (tr.V2, tr.V3) = (tr.V3, tr.V2);
                }
        }

        internal override void CopyDeep()
        {
            Faces = Faces.Select(f => f.Copy()).ToArray();
            Edges = Edges.Select(e => new Edge { Curve = (ICurve)e.Curve?.Clone() }).ToArray();
        }

        /// <summary>The faces made again from the edges (those that know how, see Face).</summary>
        public override void Regen(double chordalErr)
        {
            if (chordalErr <= 0) chordalErr = 0.1;
            // the revolved faces share one slice count, that of the largest radius, so faces meeting at an edge meet at every row
            double reach = Faces.Where(g => g.Kind == 2).Select(g =>
            {
                var c = (CurveEntity)Edges[g.E[0]].Curve; var seg = new Segment3D(g.Axis[0], g.Axis[1]);
                return Along(c, Count(c, chordalErr)).Max(p => p.DistanceTo(seg.P0 + (seg.P1 - seg.P0) * seg.Project(p)));
            }).DefaultIfEmpty(0).Max();
            foreach (var f in Faces)
            {
                if (f.Kind < 0) continue;
                var tris = new List<Point3D[]>();
                if (f.Kind == 0)
                {
                    var loop = Loop(f.E.Select(i => Edges[i].Curve).ToList(), chordalErr, out _);
                    var n = Newell(loop);
                    if (n.Length > 1e-12)
                    {
                        var pl = new Plane(loop[0], n);
                        foreach (var t in Tess.Ears(loop.Select(pl.ToLocal).ToList())) tris.Add(new[] { loop[t[0]], loop[t[1]], loop[t[2]] });
                    }
                }
                else
                {
                    var a = (CurveEntity)Edges[f.E[0]].Curve;
                    var rows = new List<List<Point3D>>();
                    if (f.Kind == 1)
                    {
                        var b = (CurveEntity)Edges[f.E[1]].Curve;
                        int n = Math.Max(Count(a, chordalErr), Count(b, chordalErr));
                        rows.Add(Along(a, n)); rows.Add(Along(b, n));
                    }
                    else
                    {
                        var row = Along(a, Count(a, chordalErr));
                        int n = Slices(reach, Math.Abs(f.Angle), chordalErr);
                        for (int k = 0; k <= n; k++)
                        {
                            var r = new Transformation(); r.Rotation(f.Angle * k / n, new Vector3D(f.Axis[0], f.Axis[1]), f.Axis[0]);
                            rows.Add(row.Select(p => { var q = Point3D.Copy(p); q.TransformBy(r); return q; }).ToList());
                        }
                    }
                    for (int k = 0; k + 1 < rows.Count; k++)
                        for (int i = 0; i + 1 < rows[k].Count; i++)
                        {
                            tris.Add(new[] { rows[k][i], rows[k][i + 1], rows[k + 1][i + 1] });
                            tris.Add(new[] { rows[k][i], rows[k + 1][i + 1], rows[k + 1][i] });
                        }
                }
                if (f.Flip) foreach (var t in tris) (t[1], t[2]) = (t[2], t[1]);
                f.Tess = new Mesh().Part(tris);
            }
        }

        /// <summary>
        /// The solid that the closed contour (curves joined end to end) sweeps when moved by move, or else
        /// turned through angle about the axis axis[0]-axis[1]: a face per side and, but for a full turn,
        /// per cap; its edges the contour's curves, and their swept copies and the lines between the corners.
        /// </summary>
        internal static Brep Sweep(IList<ICurve> contour, Vector3D move, Point3D[] axis, double angle)
        {
            var b = new Brep();
            var edges = contour.Select(c => new Edge { Curve = (ICurve)c.Clone() }).ToList();
            var loop = Loop(contour, 0.1, out var rev);
            var n = Newell(loop);
            var mid = loop.Aggregate(new Point3D(), (s, p) => s + p) / loop.Count;
            var dir = move ?? Vector3D.Cross(new Vector3D(axis[0], axis[1]), new Vector3D(axis[0], mid));
            // the way the contour runs about the direction it sweeps in tells which side of each face is outside
            bool ccw = Vector3D.Dot(n, dir) > 0;
            int k = contour.Count;
            var faces = new List<Face>();
            if (move != null || Math.Abs(angle) < 2 * Math.PI - 1e-9)
            {
                var t = new Transformation();
                if (move != null) t.Translation(move); else t.Rotation(angle, new Vector3D(axis[0], axis[1]), axis[0]);
                foreach (var c in contour) { var e = (Entity)c.Clone(); e.TransformBy(t); edges.Add(new Edge { Curve = (ICurve)e }); }
                faces.Add(new Face { Kind = 0, E = Enumerable.Range(0, k).ToArray(), Flip = ccw });
                faces.Add(new Face { Kind = 0, E = Enumerable.Range(k, k).ToArray(), Flip = !ccw });
                if (move != null && k > 1)
                    for (int i = 0; i < k; i++)
                    {
                        var p = rev[i] ? contour[i].EndPoint : contour[i].StartPoint;
                        edges.Add(new Edge { Curve = new Line(p, p + move) });
                    }
            }
            for (int i = 0; i < k; i++)
                faces.Add(move != null ? new Face { Kind = 1, E = new[] { i, k + i }, Flip = ccw == rev[i] }
                                       : new Face { Kind = 2, E = new[] { i }, Axis = axis.Select(Point3D.Copy).ToArray(), Angle = angle, Flip = ccw == rev[i] });
            b.Faces = faces.ToArray(); b.Edges = edges.ToArray();
            b.Regen(0.1);
            return b;
        }

        /// <summary>Points around the curves joined end to end, each taken the way the chain runs (rev: against its own direction).</summary>
        internal static List<Point3D> Loop(IList<ICurve> curves, double chord, out bool[] rev)
        {
            rev = new bool[curves.Count];
            var pts = new List<Point3D>();
            double Gap(Point3D p, ICurve c) => Math.Min(p.DistanceTo(c.StartPoint), p.DistanceTo(c.EndPoint));
            for (int i = 0; i < curves.Count; i++)
            {
                var c = (CurveEntity)curves[i];
                if (i == 0) rev[0] = curves.Count > 1 && Gap(c.StartPoint, curves[1]) < Gap(c.EndPoint, curves[1]);
                else rev[i] = pts[pts.Count - 1].DistanceTo(c.EndPoint) < pts[pts.Count - 1].DistanceTo(c.StartPoint);
                var s = Along(c, Count(c, chord));
                if (rev[i]) s.Reverse();
                pts.AddRange(pts.Count > 0 ? s.Skip(1) : s);
            }
            if (pts.Count > 1 && pts[0].DistanceTo(pts[pts.Count - 1]) < 1e-6) pts.RemoveAt(pts.Count - 1);
            return pts;
        }

        /// <summary>Newell normal of a polygon (its length twice the area).</summary>
        static Vector3D Newell(List<Point3D> pts)
        {
            var n = new Vector3D();
            for (int i = 0; i < pts.Count; i++)
            {
                Point3D a = pts[i], b = pts[(i + 1) % pts.Count];
                n = n + new Vector3D((a.Y - b.Y) * (a.Z + b.Z), (a.Z - b.Z) * (a.X + b.X), (a.X - b.X) * (a.Y + b.Y));
            }
            return n;
        }

        /// <summary>Pieces a curve is drawn in: one for a line, by the chordal error for arcs and circles.</summary>
        static int Count(CurveEntity c, double chord) => c is Line ? 1 : c is Circle ci ? Slices(ci.Radius, Math.Abs(ci.Angle), chord) : c.Samples;
        static int Slices(double radius, double angle, double chord) =>
            radius < 1e-9 ? 1 : Math.Min(128, Math.Max(8, (int)Math.Ceiling(angle / (2 * Math.Acos(Math.Max(-1, 1 - chord / radius))))));
        static List<Point3D> Along(CurveEntity c, int n) => Enumerable.Range(0, n + 1).Select(i => c.PointAt(c.T0 + (c.T1 - c.T0) * i / n)).ToList();

        public bool IsPointInside(Point3D p, bool onBoundary) => Tess.IsInside(LocalTriangles(), p);

        /// <summary>The faces joined into one closed mesh.</summary>
        public Mesh ConvertToSolid(double tolerance, double angle)
        {
            var m = new Mesh { Color = Color, ColorMethod = ColorMethod, LayerName = LayerName, EntityData = EntityData };
            foreach (var f in Faces) m.MergeWith(f.Tess, false, false);
            m.Weld(Math.Max(tolerance, 1e-6), false);
            return m;
        }

        /// <summary>Cylinder on the XY plane from z = 0 to z = height: side, bottom and top faces.</summary>
        public static Brep CreateCylinder(double radius, double height, double chordalErr = 0)
        {
            int slices = 24;
            var b = new Brep();
            var side = Mesh.CreateCylinder(radius, height, slices);
            // The cylinder mesh lists per slice: side, side, bottom, top.
            Face Pick(int k) => new Face { Tess = SubMesh(side, Enumerable.Range(0, side.Triangles.Length).Where(i => i % 4 == k || (k == 0 && i % 4 == 1))) };
            b.Faces = new[] { Pick(0), Pick(2), Pick(3) };
            b.Edges = new[] { new Edge { Curve = new Circle(new Point3D(0, 0, 0), radius) }, new Edge { Curve = new Circle(new Point3D(0, 0, height), radius) } };
            return b;
        }

        static Mesh SubMesh(Mesh m, IEnumerable<int> tris)
        {
            var r = new Mesh(m.Vertices, tris.Select(i => m.Triangles[i]));
            r.Weld(0, false);
            return r;
        }

        /// <summary>Mirrored copies of the solids across the plane.</summary>
        public static Brep[] Mirror(Plane plane, params Brep[] solids)
        {
            var n = (Vector3D)plane.AxisZ.Clone(); n.Normalize();
            var t = new Transformation();
            double d = Vector3D.Dot(plane.Origin, n);
            double[] nv = { n.X, n.Y, n.Z };
            for (int i = 0; i < 3; i++)
            {
                for (int j = 0; j < 3; j++) t.Matrix[i, j] = (i == j ? 1 : 0) - 2 * nv[i] * nv[j];
                t.Matrix[i, 3] = 2 * d * nv[i];
            }
            return solids.Select(s =>
            {
                var c = (Brep)s.Clone(); c.TransformBy(t);
                return c;
            }).ToArray();
        }

        /// <summary>
        /// Splits the solid by the plane: its faces are cut at it (see Mesh.SplitBy) and the cut gets a cap face on each side.
        /// A solid on one side is not cut (false): it comes back whole as that side's one piece.
        /// </summary>
        public bool SplitBy(Plane plane, out Brep[] front, out Brep[] back)
        {
            // one that only touches the plane (a flat cap of a split, thin triangles on it included) lies on one side too
            var d = LocalTriangles().SelectMany(t => new[] { t.A, t.B, t.C }).Select(p => plane.DistanceTo(p)).ToList();
            if (!d.Any(x => x < -1e-9) || !d.Any(x => x > 1e-9))
            {
                front = d.Any(x => x > 1e-9) ? new[] { (Brep)Clone() } : new Brep[0];
                back = front.Length > 0 ? new Brep[0] : new[] { (Brep)Clone() };
                return false;
            }
            var fronts = new List<Face>(); var backs = new List<Face>(); var cuts = new List<Point3D[]>();
            foreach (var fc in Faces)
            {
                var f = new List<Point3D[]>(); var b = new List<Point3D[]>();
                foreach (var t in fc.Tess.LocalTriangles()) Tess.Cut(t.A, t.B, t.C, plane, f, b, cuts);
                if (f.Count > 0) fronts.Add(new Face { Tess = fc.Tess.Part(f) });
                if (b.Count > 0) backs.Add(new Face { Tess = fc.Tess.Part(b) });
            }
            front = new Brep[0]; back = new Brep[0];
            if (fronts.Count == 0 || backs.Count == 0) return false;
            var capF = new List<Point3D[]>(); var capB = new List<Point3D[]>();
            Tess.Caps(cuts, plane, capF, capB);
            var cap = new Mesh();
            if (capF.Count > 0) { fronts.Add(new Face { Tess = cap.Part(capF) }); backs.Add(new Face { Tess = cap.Part(capB) }); }
            Brep Side(List<Face> faces) => new Brep { Color = Color, ColorMethod = ColorMethod, LayerName = LayerName, EntityData = EntityData, Faces = faces.ToArray() };
            front = new[] { Side(fronts) }; back = new[] { Side(backs) };
            return true;
        }
    }

    public class BlockReference : Entity
    {
        public string BlockName { get; set; }
        public Transformation Transformation { get; set; } = new Transformation();

        public BlockReference(string blockName) { BlockName = blockName; }
        public BlockReference(Transformation t, string blockName) { Transformation = (Transformation)t.Clone(); BlockName = blockName; }

        public override void TransformBy(Transformation t) { Transformation = t * Transformation; }
        internal override void CopyDeep() { Transformation = (Transformation)Transformation.Clone(); }

        internal override void UpdateBox() { }

        /// <summary>Bounding box of the referenced block's entities, placed by this reference.</summary>
        public void UpdateBoundingBox(TraversalParams data)
        {
            var pts = new List<Point3D>();
            if (data?.Blocks != null) CollectPoints(data.Blocks, data.Transformation ?? new Transformation(), pts, 0);
            Utility.MinMax(pts, out var min, out var max);
            SetBox(min, max);
        }

        public override void Regen(RegenParams data)
        {
            if (data?.Blocks != null) UpdateBoundingBox(new TraversalParams(data.Blocks, null));
        }

        internal void CollectPoints(BlockKeyedCollection blocks, Transformation parent, List<Point3D> pts, int depth)
        {
            if (depth > 64 || !blocks.Contains(BlockName)) return;
            var t = parent * Transformation;
            foreach (var e in blocks[BlockName].Entities)
            {
                if (e is BlockReference br) { br.CollectPoints(blocks, t, pts, depth + 1); continue; }
                foreach (var p in e.BoxPoints()) { var q = new Point3D(p.X, p.Y, p.Z); q.TransformBy(t); pts.Add(q); }
            }
        }

        /// <summary>Triangles of the referenced blocks, at any depth, crossed by the segment (world coordinates).</summary>
        public IList<HitTriangle> FindClosestTriangle(Segment3D seg, BlockKeyedCollection blocks)
        {
            var hits = new List<HitTriangle>();
            Collect(seg, blocks, new Transformation(), hits, 0);
            hits.Sort((x, y) => x.Parameter.CompareTo(y.Parameter));
            return hits;
        }

        void Collect(Segment3D seg, BlockKeyedCollection blocks, Transformation parent, List<HitTriangle> hits, int depth)
        {
            if (depth > 64 || !blocks.Contains(BlockName)) return;
            var t = parent * Transformation;
            foreach (var e in blocks[BlockName].Entities)
            {
                if (e is BlockReference br) br.Collect(seg, blocks, t, hits, depth + 1);
                else hits.AddRange(e.FindClosestTriangle(t, seg));
            }
        }
    }

    /// <summary>A curve with a start and an end (lines, arcs, circles, splines).</summary>
    public interface ICurve : ICloneable
    {
        Point3D StartPoint { get; }
        Point3D EndPoint { get; }
        double Length();
        Point3D PointAt(double t);
        Point3D[] GetPointsByLength(double step);
        bool ClosestPointTo(Point3D p, out double t);
        bool IsClosed { get; }
    }

    /// <summary>Base of the curves: sampled as a polyline for lengths, boxes and distances.</summary>
    public abstract class CurveEntity : Entity, ICurve
    {
        public abstract Point3D StartPoint { get; set; }
        public abstract Point3D EndPoint { get; set; }
        /// <summary>Parameter range of PointAt.</summary>
        internal abstract double T0 { get; }
        internal abstract double T1 { get; }
        public abstract Point3D PointAt(double t);
        public virtual bool IsClosed => Point3D.Distance(StartPoint, EndPoint) < 1e-9;

        internal virtual int Samples => 64;
        internal IEnumerable<Point3D> Sample()
        {
            int n = Samples;
            for (int i = 0; i <= n; i++) yield return PointAt(T0 + (T1 - T0) * i / n);
        }
        internal override IEnumerable<Point3D> BoxPoints() => Sample();

        public virtual double Length()
        {
            double l = 0; Point3D prev = null;
            foreach (var p in Sample()) { if (prev != null) l += prev.DistanceTo(p); prev = p; }
            return l;
        }

        /// <summary>Points along the curve, step apart, from the start to the end.</summary>
        public Point3D[] GetPointsByLength(double step)
        {
            double len = Length();
            if (step <= 0 || len == 0) return new[] { StartPoint, EndPoint };
            int n = Math.Max(1, (int)Math.Ceiling(len / step - 1e-9));
            var pts = new List<Point3D>();
            // Walk a fine polyline and emit a point every 'step' of arc length.
            var fine = new List<Point3D>();
            int m = Math.Max(Samples, n * 8);
            for (int i = 0; i <= m; i++) fine.Add(PointAt(T0 + (T1 - T0) * i / m));
            double target = 0, acc = 0;
            pts.Add(fine[0]); target = step;
            for (int i = 1; i < fine.Count; i++)
            {
                double seg = fine[i - 1].DistanceTo(fine[i]);
                while (seg > 0 && acc + seg >= target - 1e-12 && pts.Count < n)
                {
                    double f = (target - acc) / seg;
                    pts.Add(fine[i - 1] + (fine[i] - fine[i - 1]) * f);
                    target += step;
                }
                acc += seg;
            }
            pts.Add(fine[fine.Count - 1]);
            return pts.ToArray();
        }

        /// <summary>Parameter of the curve point nearest to p.</summary>
        public virtual bool ClosestPointTo(Point3D p, out double t)
        {
            int n = Samples * 4;
            double best = double.MaxValue; t = T0;
            for (int i = 0; i <= n; i++)
            {
                double u = T0 + (T1 - T0) * i / n;
                double d = PointAt(u).DistanceTo(p);
                if (d < best) { best = d; t = u; }
            }
            // Refine by halving the step around the best sample.
            double h = (T1 - T0) / n;
            for (int k = 0; k < 40; k++)
            {
                foreach (var u in new[] { t - h, t + h })
                {
                    if (u < Math.Min(T0, T1) || u > Math.Max(T0, T1)) continue;
                    double d = PointAt(u).DistanceTo(p);
                    if (d < best) { best = d; t = u; }
                }
                h /= 2;
            }
            return true;
        }

        public double DistanceTo(Point3D p) { ClosestPointTo(p, out var t); return PointAt(t).DistanceTo(p); }
    }

    public class Line : CurveEntity
    {
        public Line(Point3D start, Point3D end) { Vertices = new[] { Point3D.Copy(start), Point3D.Copy(end) }; }
        public Line(double x1, double y1, double x2, double y2) : this(new Point3D(x1, y1, 0), new Point3D(x2, y2, 0)) { }
        public Line(double x1, double y1, double z1, double x2, double y2, double z2) : this(new Point3D(x1, y1, z1), new Point3D(x2, y2, z2)) { }
        public Line(Segment3D s) : this(s.P0, s.P1) { }

        public override Point3D StartPoint { get => Vertices[0]; set => Vertices[0] = value; }
        public override Point3D EndPoint { get => Vertices[1]; set => Vertices[1] = value; }
        public Point3D MidPoint => Point3D.MidPoint(StartPoint, EndPoint);
        public Vector3D Direction { get { var v = new Vector3D(StartPoint, EndPoint); v.Normalize(); return v; } }
        internal override double T0 => 0;
        internal override double T1 => 1;
        internal override int Samples => 1;
        public override Point3D PointAt(double t) => StartPoint + (EndPoint - StartPoint) * t;
        public override double Length() => StartPoint.DistanceTo(EndPoint);
        public override bool IsClosed => false;
        public override bool ClosestPointTo(Point3D p, out double t)
        {
            t = Math.Max(0, Math.Min(1, new Segment3D(StartPoint, EndPoint).Project(p)));
            return true;
        }

        /// <summary>Splits the line at the point (projected on it) into two lines.</summary>
        public bool SplitBy(Point3D p, out ICurve first, out ICurve second)
        {
            double t = new Segment3D(StartPoint, EndPoint).Project(p);
            first = second = null;
            if (t <= 1e-9 || t >= 1 - 1e-9) return false;
            var m = PointAt(t);
            first = new Line(StartPoint, m) { Color = Color, ColorMethod = ColorMethod, LayerName = LayerName, EntityData = EntityData };
            second = new Line(m, EndPoint) { Color = Color, ColorMethod = ColorMethod, LayerName = LayerName, EntityData = EntityData };
            return true;
        }
    }

    /// <summary>Curves joined end to end, each taken the way the chain runs.</summary>
    public class CompositeCurve : CurveEntity
    {
        internal List<ICurve> CurveList { get; }
        readonly bool[] rev;
        public CompositeCurve(IEnumerable<ICurve> curves) { CurveList = curves.ToList(); Brep.Loop(CurveList, 0.1, out rev); }
        internal override double T0 => 0;
        internal override double T1 => CurveList.Count;
        public override Point3D StartPoint { get => PointAt(T0); set { } }
        public override Point3D EndPoint { get => PointAt(T1); set { } }
        public override Point3D PointAt(double t)
        {
            int i = Math.Max(0, Math.Min(CurveList.Count - 1, (int)Math.Floor(t)));
            var c = (CurveEntity)CurveList[i];
            double u = rev[i] ? 1 - (t - i) : t - i;
            return c.PointAt(c.T0 + (c.T1 - c.T0) * u);
        }
    }

    /// <summary>The flat area inside a closed contour, made into a solid by extrusion or revolution.</summary>
    public class Region : Entity
    {
        readonly List<ICurve> contour;
        public Region(ICurve contour) { this.contour = contour is CompositeCurve cc ? cc.CurveList : new List<ICurve> { contour }; }

        public Brep ExtrudeAsBrep(Vector3D amount) => Brep.Sweep(contour, amount, null, 0);

        /// <summary>The solid the area sweeps turning from startAngle through deltaAngle (radians) about the axis through center.</summary>
        public Brep RevolveAsBrep(double startAngle, double deltaAngle, Vector3D axis, Point3D center)
        {
            var t = new Transformation(); t.Rotation(startAngle, axis, center);
            var start = contour.Select(c => { var e = (Entity)c.Clone(); e.TransformBy(t); return (ICurve)e; }).ToList();
            return Brep.Sweep(start, null, new[] { Point3D.Copy(center), center + axis }, deltaAngle);
        }
    }

    /// <summary>An entity lying in a plane (arcs, circles).</summary>
    public abstract class PlanarEntity : CurveEntity
    {
        public Plane Plane { get; set; } = Plane.XY;
        internal override void CopyDeep() { Plane = (Plane)Plane.Clone(); }
    }

    /// <summary>A circle, and the base of arcs: its plane's origin is the centre, the plane's X axis
    /// points to the start, and it runs counter-clockwise about the plane's Z axis through Angle.</summary>
    public class Circle : PlanarEntity
    {
        public double Radius { get; set; }
        internal double Angle { get; set; } = 2 * Math.PI;

        public Circle(Point3D center, double radius) : this(Plane.XY, center, radius) { }
        public Circle(Plane plane, Point3D center, double radius) { Place(plane, center, radius, 0, 2 * Math.PI); }
        /// <summary>The circle through three points.</summary>
        public Circle(Point3D first, Point3D second, Point3D third) { Through(first, second, third); Angle = 2 * Math.PI; }
        internal Circle() { }

        internal void Place(Plane plane, Point3D center, double radius, double startAngle, double endAngle)
        {
            var l = plane.ToLocal(center);
            var o = plane.PointAt(l.X, l.Y) + plane.AxisZ * l.Z;
            var ax = plane.AxisX * Math.Cos(startAngle) + plane.AxisY * Math.Sin(startAngle);
            Plane = new Plane(o, ax, Vector3D.Cross(plane.AxisZ, ax));
            Radius = radius; Angle = endAngle - startAngle;
        }

        /// <summary>From the first point through the second to the third.</summary>
        internal void Through(Point3D first, Point3D second, Point3D third)
        {
            if (!Tess.Circumcenter(first, second, third, out var c, out var n)) throw new ArgumentException("The points are collinear.");
            Radius = c.DistanceTo(first);
            var x = new Vector3D(c, first); x.Normalize();
            // With the normal of (second - first) x (third - first) the three points run counter-clockwise.
            Plane = new Plane(c, x, Vector3D.Cross(n, x));
            Angle = AngleOf(third);
        }

        internal double AngleOf(Point3D p)
        {
            var l = Plane.ToLocal(p);
            double a = Math.Atan2(l.Y, l.X);
            return a < 0 ? a + 2 * Math.PI : a;
        }

        public Point3D Center { get => Plane.Origin; set => Plane.Origin = (Point3D)value.Clone(); }
        internal override double T0 => 0;
        internal override double T1 => Angle;
        public override Point3D PointAt(double t) => Plane.PointAt(Radius * Math.Cos(t), Radius * Math.Sin(t));
        public override Point3D StartPoint { get => PointAt(0); set { } }
        public override Point3D EndPoint { get => PointAt(Angle); set { } }
        public Point3D MidPoint => PointAt(Angle / 2);
        public override double Length() => Math.Abs(Angle) * Radius;
        public override bool IsClosed => Math.Abs(Math.Abs(Angle) - 2 * Math.PI) < 1e-9;
        public override Point3D[] Vertices { get => new[] { StartPoint, EndPoint }; set { } }

        public override void TransformBy(Transformation t)
        {
            var p = (Plane)Plane.Clone(); p.TransformBy(t);
            var probe = Plane.Origin + Plane.AxisX * Radius; probe.TransformBy(t);
            Radius = p.Origin.DistanceTo(probe);
            Plane = new Plane(p.Origin, p.AxisX, p.AxisY);
        }

        public override bool ClosestPointTo(Point3D p, out double t)
        {
            double a = AngleOf(p);
            if (a <= Angle) t = a;
            else t = PointAt(0).DistanceTo(p) <= PointAt(Angle).DistanceTo(p) ? 0 : Angle;
            return true;
        }
    }

    public class Arc : Circle
    {
        public Arc(Plane plane, Point3D center, double radius, double startAngle, double endAngle) { Place(plane, center, radius, startAngle, endAngle); }
        public Arc(Point3D center, double radius, double angle) { Place(Plane.XY, center, radius, 0, angle); }
        /// <summary>The arc from the first point through the second to the third.</summary>
        public Arc(Point3D first, Point3D second, Point3D third, bool reversed) { Through(first, second, third); }

        /// <summary>Splits the arc at the point (projected on it) into two arcs.</summary>
        public bool SplitBy(Point3D p, out ICurve first, out ICurve second)
        {
            first = second = null;
            ClosestPointTo(p, out var t);
            if (t <= 1e-9 || t >= Angle - 1e-9) return false;
            var a = (Arc)Clone(); a.Angle = t;
            var b = (Arc)Clone(); var x = new Vector3D(Center, PointAt(t)); x.Normalize();
            b.Plane = new Plane(Center, x, Vector3D.Cross(Plane.AxisZ, x)); b.Angle = Angle - t;
            first = a; second = b;
            return true;
        }
    }

    /// <summary>A B-spline curve of the given degree on control points (clamped, uniform knots).</summary>
    public class Curve : CurveEntity
    {
        public int Degree { get; set; }
        public Curve(int degree, IList<Point3D> controlPoints)
        {
            Degree = degree;
            Vertices = controlPoints.Select(Point3D.Copy).ToArray();
        }
        public Point3D[] ControlPoints => Vertices;
        internal override double T0 => 0;
        internal override double T1 => 1;
        internal override int Samples => Math.Max(16, Vertices.Length * 8);
        public override Point3D StartPoint { get => Vertices[0]; set => Vertices[0] = value; }
        public override Point3D EndPoint { get => Vertices[Vertices.Length - 1]; set => Vertices[Vertices.Length - 1] = value; }

        public override Point3D PointAt(double t)
        {
            int n = Vertices.Length - 1;
            int p = Math.Max(1, Math.Min(Degree, n));
            if (n < 1) return (Point3D)Vertices[0].Clone();
            // Clamped uniform knot vector of n + p + 2 knots.
            int m = n + p + 1;
            var u = new double[m + 1];
            for (int i = 0; i <= m; i++) u[i] = i <= p ? 0 : i >= m - p ? 1 : (double)(i - p) / (m - 2 * p);
            t = Math.Max(0, Math.Min(1, t));
            int k = p;
            while (k < n && t >= u[k + 1]) k++;
            // De Boor.
            var d = new Point3D[p + 1];
            for (int j = 0; j <= p; j++) d[j] = (Point3D)Vertices[j + k - p].Clone();
            for (int r = 1; r <= p; r++)
                for (int j = p; j >= r; j--)
                {
                    double den = u[j + 1 + k - r] - u[j + k - p];
                    double a = den == 0 ? 0 : (t - u[j + k - p]) / den;
                    d[j] = d[j - 1] * (1 - a) + d[j] * a;
                }
            return d[p];
        }

        /// <summary>The curve as a chain of lines.</summary>
        public ICurve[] ConvertToArcsAndLines(double tolerance = 0.1)
        {
            var pts = Sample().ToList();
            var r = new List<ICurve>();
            for (int i = 1; i < pts.Count; i++)
                if (pts[i - 1].DistanceTo(pts[i]) > 1e-12) r.Add(new Line(pts[i - 1], pts[i]) { Color = Color, ColorMethod = ColorMethod, LayerName = LayerName, EntityData = EntityData });
            return r.ToArray();
        }
    }

    public class Point : Entity
    {
        public Point(Point3D position) { Vertices = new[] { Point3D.Copy(position) }; }
        public Point(double x, double y) : this(new Point3D(x, y, 0)) { }
        public Point(double x, double y, double z) : this(new Point3D(x, y, z)) { }
        public Point3D Position { get => Vertices[0]; set => Vertices[0] = value; }
        public Point3D StartPoint => Position;
        public double X { get => Position.X; set => Position.X = value; }
        public double Y { get => Position.Y; set => Position.Y = value; }
        public double Z { get => Position.Z; set => Position.Z = value; }
        // The program's files that import this namespace also write Point for screen points
        // (Location, e.Location, New Point(x, y)); these conversions let such values pass both ways.
        public static implicit operator System.Drawing.Point(Point p) => new System.Drawing.Point((int)Math.Round(p.X), (int)Math.Round(p.Y));
        public static implicit operator Point(System.Drawing.Point p) => new Point(p.X, p.Y);
    }

    /// <summary>A round mark at a position (drawn as a sphere).</summary>
    public class Joint : Entity
    {
        public double Radius { get; set; }
        public int Slices { get; set; }
        public Joint(Point3D position, double radius) : this(position, radius, 1) { }
        public Joint(Point3D position, double radius, int slices) { Vertices = new[] { Point3D.Copy(position) }; Radius = radius; Slices = slices; }
        public Joint(double x, double y, double z, double radius, int slices) : this(new Point3D(x, y, z), radius, slices) { }
        public Point3D Position { get => Vertices[0]; set => Vertices[0] = value; }
        internal override IEnumerable<Point3D> BoxPoints()
        {
            yield return Position - new Point3D(Radius, Radius, Radius);
            yield return Position + new Point3D(Radius, Radius, Radius);
        }
        internal override IEnumerable<Tri> LocalTriangles()
        {
            var s = Mesh.CreateSphere(Radius, 12, 8);
            s.Translate(Position.X, Position.Y, Position.Z);
            return s.LocalTriangles();
        }
    }

    /// <summary>A straight bar between two points.</summary>
    public class Bar : Entity
    {
        public double Radius { get; set; }
        public int Slices { get; set; }
        public Bar(Point3D start, Point3D end, double radius, int slices) { Vertices = new[] { Point3D.Copy(start), Point3D.Copy(end) }; Radius = radius; Slices = slices; }
        public Point3D StartPoint { get => Vertices[0]; set => Vertices[0] = value; }
        public Point3D EndPoint { get => Vertices[1]; set => Vertices[1] = value; }
        internal virtual double TopRadius => Radius;
        internal override IEnumerable<Point3D> BoxPoints() => ToMesh().Vertices;
        internal override IEnumerable<Tri> LocalTriangles() => ToMesh().LocalTriangles();
        internal Mesh ToMesh()
        {
            double len = StartPoint.DistanceTo(EndPoint);
            var m = Mesh.CreateCone(Radius, TopRadius, len, Math.Max(Slices, 3), Mesh.natureType.Smooth);
            var t = new Transformation(); t.Rotation(Vector3D.AxisZ, new Vector3D(StartPoint, EndPoint), new Point3D());
            m.TransformBy(t); m.Translate(StartPoint.X, StartPoint.Y, StartPoint.Z);
            return m;
        }
    }

    /// <summary>A bar whose radius goes from one value at the start to another at the end.</summary>
    public class ConicalBar : Bar
    {
        public double EndRadius { get; set; }
        public ConicalBar(Point3D start, Point3D end, double startRadius, double endRadius, int slices) : base(start, end, startRadius, slices) { EndRadius = endRadius; }
        internal override double TopRadius => EndRadius;
    }

    public class Text : Entity
    {
        public string TextString { get; set; }
        public double Height { get; set; }
        public bool Billboard { get; set; }
        public Text(Point3D insertionPoint, string text, double height) { Vertices = new[] { Point3D.Copy(insertionPoint) }; TextString = text; Height = height; }
        public Text(double x, double y, double z, string text, double height) : this(new Point3D(x, y, z), text, height) { }
        public Point3D InsertionPoint { get => Vertices[0]; set => Vertices[0] = value; }
    }

    public class Triangle : Entity
    {
        public Triangle(Point3D a, Point3D b, Point3D c) { Vertices = new[] { Point3D.Copy(a), Point3D.Copy(b), Point3D.Copy(c) }; Regen(0); }
        public Vector3D Normal { get; private set; } = new Vector3D();
        public override void Regen(double chordalErr)
        {
            Normal = Vector3D.Cross(new Vector3D(Vertices[0], Vertices[1]), new Vector3D(Vertices[0], Vertices[2]));
            Normal.Normalize();
        }
        internal override IEnumerable<Tri> LocalTriangles() { yield return new Tri(Vertices[0], Vertices[1], Vertices[2], 0, 0); }
    }

    /// <summary>Plain geometric helpers of the stand-in.</summary>
    internal static class Tess
    {
        /// <summary>
        /// Puts the triangle abc on the sides of the plane, cut where it crosses it (a triangle in the
        /// plane goes to the side it faces away from); the cut's segment, or an edge in the plane of a
        /// triangle in front, goes into cuts.
        /// </summary>
        public static void Cut(Point3D a, Point3D b, Point3D c, Plane plane, List<Point3D[]> front, List<Point3D[]> back, List<Point3D[]> cuts)
        {
            var p = new[] { a, b, c };
            var s = p.Select(q => { double d = plane.DistanceTo(q); return d > 1e-9 ? 1 : d < -1e-9 ? -1 : 0; }).ToArray();
            if (!s.Contains(1) && !s.Contains(-1))
            {
                (Vector3D.Dot(Vector3D.Cross(b - a, c - a), plane.AxisZ) < 0 ? front : back).Add(p);
                return;
            }
            if (!s.Contains(-1) || !s.Contains(1))
            {
                bool isFront = s.Contains(1);
                (isFront ? front : back).Add(p);
                for (int i = 0; i < 3 && isFront; i++)
                    if (s[i] == 0 && s[(i + 1) % 3] == 0) cuts.Add(new[] { p[i], p[(i + 1) % 3] });
                return;
            }
            var f = new List<Point3D>(); var k = new List<Point3D>(); var on = new List<Point3D>();
            for (int i = 0; i < 3; i++)
            {
                int j = (i + 1) % 3;
                if (s[i] >= 0) f.Add(p[i]);
                if (s[i] <= 0) k.Add(p[i]);
                if (s[i] == 0) on.Add(p[i]);
                if (s[i] * s[j] < 0)
                {
                    // the same point from both triangles of an edge: the ends taken in one order
                    var (u, v) = Less(p[i], p[j]) ? (p[i], p[j]) : (p[j], p[i]);
                    double du = plane.DistanceTo(u), dv = plane.DistanceTo(v);
                    var x = u + (v - u) * (du / (du - dv));
                    f.Add(x); k.Add(x); on.Add(x);
                }
            }
            for (int i = 1; i + 1 < f.Count; i++) front.Add(new[] { f[0], f[i], f[i + 1] });
            for (int i = 1; i + 1 < k.Count; i++) back.Add(new[] { k[0], k[i], k[i + 1] });
            if (on.Count == 2) cuts.Add(on.ToArray());
        }

        static bool Less(Point3D u, Point3D v) => u.X < v.X || (u.X == v.X && (u.Y < v.Y || (u.Y == v.Y && u.Z < v.Z)));

        /// <summary>
        /// Joins the cut segments into closed outlines and fills them with flat triangles (ear
        /// clipping in the plane; an outline inside another is a hole of its fill, one inside a hole a
        /// fill again): facing the plane's normal for the piece behind it, against it for the one in front.
        /// </summary>
        public static void Caps(List<Point3D[]> cuts, Plane plane, List<Point3D[]> front, List<Point3D[]> back)
        {
            string Key(Point3D q) => Math.Round(q.X, 6) + "," + Math.Round(q.Y, 6) + "," + Math.Round(q.Z, 6);
            var at = new Dictionary<string, List<int>>();
            for (int i = 0; i < cuts.Count; i++)
                foreach (var q in cuts[i]) { var key = Key(q); if (!at.TryGetValue(key, out var l)) at[key] = l = new List<int>(); l.Add(i); }
            var used = new bool[cuts.Count];
            var loops = new List<List<Point3D>>(); var uvs = new List<List<Point3D>>();
            for (int i = 0; i < cuts.Count; i++)
            {
                if (used[i]) continue;
                used[i] = true;
                var loop = new List<Point3D> { cuts[i][0] };
                var end = cuts[i][1];
                while (Key(end) != Key(loop[0]))
                {
                    int next = at[Key(end)].Where(n => !used[n]).DefaultIfEmpty(-1).First();
                    if (next < 0) { loop = null; break; }
                    used[next] = true;
                    loop.Add(end);
                    end = Key(cuts[next][0]) == Key(end) ? cuts[next][1] : cuts[next][0];
                }
                if (loop == null || loop.Count < 3) continue;
                var uv = loop.Select(plane.ToLocal).ToList();
                double area = 0;
                for (int n = 0; n < uv.Count; n++) { var q = uv[n]; var r = uv[(n + 1) % uv.Count]; area += q.X * r.Y - r.X * q.Y; }
                if (area < 0) { loop.Reverse(); uv.Reverse(); }
                loops.Add(loop); uvs.Add(uv);
            }
            double Turn(Point3D o, Point3D a, Point3D b) => (a.X - o.X) * (b.Y - o.Y) - (a.Y - o.Y) * (b.X - o.X);
            bool Inside(List<Point3D> l, Point3D q) => Enumerable.Range(0, l.Count).Count(n => { var a = l[n]; var b = l[(n + 1) % l.Count]; return (a.Y > q.Y) != (b.Y > q.Y) && q.X < a.X + (b.X - a.X) * (q.Y - a.Y) / (b.Y - a.Y); }) % 2 == 1;
            bool Crosses(Point3D a, Point3D b, List<Point3D> l) => Enumerable.Range(0, l.Count).Any(n => { var c = l[n]; var d = l[(n + 1) % l.Count]; return Turn(a, b, c) * Turn(a, b, d) < 0 && Turn(c, d, a) * Turn(c, d, b) < 0 || Turn(a, b, c) == 0 && Vector3D.Dot(c - a, c - b) < 0; });
            bool Into(List<Point3D> l, int n, Point3D t) { var a = l[(n + l.Count - 1) % l.Count]; var o = l[n]; var b = l[(n + 1) % l.Count]; return Turn(a, o, b) > 0 ? Turn(a, o, t) >= 0 && Turn(o, b, t) >= 0 : Turn(a, o, t) >= 0 || Turn(o, b, t) >= 0; }
            // even-odd nesting: an outline inside an odd number of others is a hole of the one just around it,
            // joined to it by a bridge from its rightmost corner to the nearest corner it sees (passing no corner on the
            // way, and going into the outline's angle at that corner: of two copies of it, where a bridge ends already, the right one)
            var depth = uvs.Select(u => uvs.Count(o => o != u && Inside(o, u[0]))).ToList();
            for (int i = 0; i < loops.Count; i++)
            {
                if (depth[i] % 2 == 1) continue;
                var loop = loops[i]; var uv = uvs[i];
                var holes = Enumerable.Range(0, loops.Count).Where(j => depth[j] == depth[i] + 1 && Inside(uv, uvs[j][0])).OrderByDescending(j => uvs[j].Max(q => q.X)).ToList();
                foreach (int j in holes)
                {
                    var h = uvs[j]; var m = h.IndexOf(h.OrderByDescending(q => q.X).First());
                    int p = Enumerable.Range(0, uv.Count).OrderBy(n => Point3D.Distance(uv[n], h[m])).First(n => Into(uv, n, h[m]) && !Crosses(uv[n], h[m], uv) && holes.All(k => !Crosses(uv[n], h[m], uvs[k])));
                    var way = Enumerable.Range(0, h.Count + 1).Select(n => (m - n + h.Count) % h.Count).ToList();
                    uv.InsertRange(p + 1, way.Select(n => h[n]).Concat(new[] { uv[p] }).ToList());
                    loop.InsertRange(p + 1, way.Select(n => loops[j][n]).Concat(new[] { loop[p] }).ToList());
                }
                foreach (var t in Ears(uv))
                {
                    back.Add(new[] { loop[t[0]], loop[t[1]], loop[t[2]] });
                    front.Add(new[] { loop[t[0]], loop[t[2]], loop[t[1]] });
                }
            }
        }

        /// <summary>Triangles (corner indices) of a counter-clockwise polygon in the XY of its points.</summary>
        internal static IEnumerable<int[]> Ears(List<Point3D> q)
        {
            var idx = Enumerable.Range(0, q.Count).ToList();
            double Cross(int o, int a, int b) => (q[a].X - q[o].X) * (q[b].Y - q[o].Y) - (q[a].Y - q[o].Y) * (q[b].X - q[o].X);
            int guard = q.Count * q.Count;
            while (idx.Count > 3 && guard-- > 0)
            {
                for (int n = 0; n < idx.Count; n++)
                {
                    int a = idx[(n + idx.Count - 1) % idx.Count], b = idx[n], c = idx[(n + 1) % idx.Count];
                    if (Cross(a, b, c) <= 1e-12) continue;
                    if (idx.Any(o => o != a && o != b && o != c && Cross(a, b, o) > 0 && Cross(b, c, o) > 0 && Cross(c, a, o) >= 0)) continue;
                    yield return new[] { a, b, c };
                    idx.RemoveAt(n);
                    break;
                }
            }
            if (idx.Count == 3) yield return idx.ToArray();
        }

        /// <summary>Möller–Trumbore: does the segment p0-p1 cross triangle abc? param is the position along the segment (0..1).</summary>
        public static bool SegmentTriangle(Point3D p0, Point3D p1, Point3D a, Point3D b, Point3D c, out Point3D ip, out double param)
        {
            ip = null; param = 0;
            double dx = p1.X - p0.X, dy = p1.Y - p0.Y, dz = p1.Z - p0.Z;
            double e1x = b.X - a.X, e1y = b.Y - a.Y, e1z = b.Z - a.Z;
            double e2x = c.X - a.X, e2y = c.Y - a.Y, e2z = c.Z - a.Z;
            double hx = dy * e2z - dz * e2y, hy = dz * e2x - dx * e2z, hz = dx * e2y - dy * e2x;
            double det = e1x * hx + e1y * hy + e1z * hz;
            if (Math.Abs(det) < 1e-14) return false;
            double inv = 1 / det;
            double sx = p0.X - a.X, sy = p0.Y - a.Y, sz = p0.Z - a.Z;
            double u = inv * (sx * hx + sy * hy + sz * hz);
            if (u < -1e-9 || u > 1 + 1e-9) return false;
            double qx = sy * e1z - sz * e1y, qy = sz * e1x - sx * e1z, qz = sx * e1y - sy * e1x;
            double v = inv * (dx * qx + dy * qy + dz * qz);
            if (v < -1e-9 || u + v > 1 + 1e-9) return false;
            double t = inv * (e2x * qx + e2y * qy + e2z * qz);
            if (t < -1e-9 || t > 1 + 1e-9) return false;
            param = t;
            ip = new Point3D(p0.X + dx * t, p0.Y + dy * t, p0.Z + dz * t);
            return true;
        }

        /// <summary>Counts crossings of a ray from p; odd means inside.</summary>
        public static bool IsInside(IEnumerable<Tri> tris, Point3D p)
        {
            var list = tris.ToList();
            if (list.Count == 0) return false;
            Utility.MinMax(list.SelectMany(t => new[] { t.A, t.B, t.C }), out var min, out var max);
            if (p.X < min.X || p.Y < min.Y || p.Z < min.Z || p.X > max.X || p.Y > max.Y || p.Z > max.Z) return false;
            double far = min.DistanceTo(max) * 4 + 1;
            // A slightly skewed direction avoids hitting edges exactly.
            var end = p + new Point3D(0.5773, 0.5783, 0.5763) * far;
            int n = 0;
            foreach (var t in list) if (SegmentTriangle(p, end, t.A, t.B, t.C, out _, out _)) n++;
            return n % 2 == 1;
        }

        /// <summary>Centre and normal of the circle through three points.</summary>
        public static bool Circumcenter(Point3D a, Point3D b, Point3D c, out Point3D center, out Vector3D normal)
        {
            var ab = new Vector3D(a, b); var ac = new Vector3D(a, c);
            normal = Vector3D.Cross(ab, ac);
            double n2 = Vector3D.Dot(normal, normal);
            center = null;
            if (n2 < 1e-18) return false;
            var term = Vector3D.Cross(normal, ab) * Vector3D.Dot(ac, ac) + Vector3D.Cross(ac, normal) * Vector3D.Dot(ab, ab);
            center = a + term / (2 * n2);
            normal.Normalize();
            return true;
        }
    }
}
