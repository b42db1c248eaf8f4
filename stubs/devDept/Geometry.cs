// Stand-in for the commercial 3D CAD control library (namespaces devDept.*), written from the way
// 021_Bridavel calls it. This file: devDept.Geometry, the points, vectors, transformations, planes
// and segments that the program computes on. They do their real work.
using System;
using System.Collections.Generic;
using devDept.Eyeshot.Entities;

namespace devDept.Geometry
{
    /// <summary>
    /// Working geometry for the program: Point3D and its subclass Vector3D carry coordinates and
    /// arithmetic, and Transformation holds a 4x4 matrix that Rotation, Translation, Invert and the
    /// * operators fill or combine. Plane, Segment3D and Utility build their frames, projections
    /// and bounding boxes from points and vectors. The axis-angle and direction-to-direction
    /// rotations are built as a Rodrigues matrix plus a pivot offset, or the identity when the
    /// input is degenerate. The plane-to-plane rotation instead multiplies the target frame by the
    /// inverted source frame.
    /// </summary>
    public enum linearUnitsType { Unitless, Millimeters, Centimeters, Meters, Inches, Feet }

    /// <summary>A point in space. A class, so that e.g. plane.Origin.X = 0 changes the plane.</summary>
    public class Point3D : ICloneable
    {
        // Fields, not properties: the program uses them as For loop variables.
        public double X;
        public double Y;
        public double Z;

        public Point3D() { }
        public Point3D(double x, double y, double z) { X = x; Y = y; Z = z; }
        /// <summary>A plain point with the same coordinates (also when p is a Vector3D).</summary>
        internal static Point3D Copy(Point3D p) => new Point3D(p.X, p.Y, p.Z);

        public static Point3D Origin => new Point3D();

        public virtual object Clone() => new Point3D(X, Y, Z);
        public Vector3D AsVector => new Vector3D(X, Y, Z);

        public double DistanceTo(Point3D p) => Distance(this, p);
        /// <summary>Distance to the nearest point of the segment.</summary>
        public double DistanceTo(Segment3D s)
        {
            double t = Math.Max(0, Math.Min(1, s.Project(this)));
            return Distance(this, s.PointAt(t));
        }
        public static double Distance(Point3D a, Point3D b)
        {
            double dx = a.X - b.X, dy = a.Y - b.Y, dz = a.Z - b.Z;
            return Math.Sqrt(dx * dx + dy * dy + dz * dz);
        }
        public static Point3D MidPoint(Point3D a, Point3D b) => new Point3D((a.X + b.X) / 2, (a.Y + b.Y) / 2, (a.Z + b.Z) / 2);
        public static bool AreEqual(Point3D a, Point3D b, double tol) => Distance(a, b) <= tol;

        /// <summary>Moves the point by the full transformation (rotation and translation).</summary>
        public virtual void TransformBy(Transformation t)
        {
            var m = t.Matrix;
            double x = X, y = Y, z = Z;
            double w = m[3, 0] * x + m[3, 1] * y + m[3, 2] * z + m[3, 3];
            if (w == 0) w = 1;
            X = (m[0, 0] * x + m[0, 1] * y + m[0, 2] * z + m[0, 3]) / w;
            Y = (m[1, 0] * x + m[1, 1] * y + m[1, 2] * z + m[1, 3]) / w;
            Z = (m[2, 0] * x + m[2, 1] * y + m[2, 2] * z + m[2, 3]) / w;
        }

        public static Point3D operator +(Point3D a, Point3D b) => new Point3D(a.X + b.X, a.Y + b.Y, a.Z + b.Z);
        public static Point3D operator -(Point3D a, Point3D b) => new Point3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
        public static Point3D operator -(Point3D a) => new Point3D(-a.X, -a.Y, -a.Z);
        public static Point3D operator *(Point3D a, double d) => new Point3D(a.X * d, a.Y * d, a.Z * d);
        public static Point3D operator *(double d, Point3D a) => new Point3D(a.X * d, a.Y * d, a.Z * d);
        public static Point3D operator /(Point3D a, double d) => new Point3D(a.X / d, a.Y / d, a.Z / d);

        public static explicit operator Point2D(Point3D p) => new Point2D(p.X, p.Y);

        public override string ToString() => FormattableString.Invariant($"{X}, {Y}, {Z}");
    }

    /// <summary>A direction. It is a Point3D too, so it goes where a point is asked for.</summary>
    public class Vector3D : Point3D
    {
        public Vector3D() { }
        public Vector3D(double x, double y, double z) : base(x, y, z) { }
        /// <summary>The vector from one point to another.</summary>
        public Vector3D(Point3D from, Point3D to) : base(to.X - from.X, to.Y - from.Y, to.Z - from.Z) { }

        public static Vector3D AxisX => new Vector3D(1, 0, 0);
        public static Vector3D AxisY => new Vector3D(0, 1, 0);
        public static Vector3D AxisZ => new Vector3D(0, 0, 1);

        public double Length => Math.Sqrt(X * X + Y * Y + Z * Z);
        public Point3D AsPoint => new Point3D(X, Y, Z);
        public override object Clone() => new Vector3D(X, Y, Z);

        public bool Normalize()
        {
            double l = Length;
            if (l == 0) return false;
            X /= l; Y /= l; Z /= l;
            return true;
        }
        public void Negate() { X = -X; Y = -Y; Z = -Z; }
        public void Zero() { X = 0; Y = 0; Z = 0; }

        /// <summary>Angle between the vector and the XY plane.</summary>
        public double AngleFromXY => Math.Atan2(Z, Math.Sqrt(X * X + Y * Y));
        /// <summary>Angle of the vector's projection on the XY plane, from the X axis.</summary>
        public double AngleInXY => Math.Atan2(Y, X);

        /// <summary>Directions turn with the rotation part only; translation does not move them.</summary>
        public override void TransformBy(Transformation t)
        {
            var m = t.Matrix;
            double x = X, y = Y, z = Z;
            X = m[0, 0] * x + m[0, 1] * y + m[0, 2] * z;
            Y = m[1, 0] * x + m[1, 1] * y + m[1, 2] * z;
            Z = m[2, 0] * x + m[2, 1] * y + m[2, 2] * z;
        }

        public static Vector3D Cross(Point3D a, Point3D b) =>
            new Vector3D(a.Y * b.Z - a.Z * b.Y, a.Z * b.X - a.X * b.Z, a.X * b.Y - a.Y * b.X);
        public static double Dot(Point3D a, Point3D b) => a.X * b.X + a.Y * b.Y + a.Z * b.Z;
        public static Vector3D Add(Point3D a, Point3D b) => new Vector3D(a.X + b.X, a.Y + b.Y, a.Z + b.Z);
        public static Vector3D Subtract(Point3D a, Point3D b) => new Vector3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
        public static double AngleBetween(Vector3D a, Vector3D b)
        {
            double la = a.Length * b.Length;
            if (la == 0) return 0;
            double c = Dot(a, b) / la;
            return Math.Acos(Math.Max(-1.0, Math.Min(1.0, c)));
        }

        public static Vector3D operator +(Vector3D a, Vector3D b) => new Vector3D(a.X + b.X, a.Y + b.Y, a.Z + b.Z);
        public static Vector3D operator -(Vector3D a, Vector3D b) => new Vector3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
        public static Vector3D operator -(Vector3D a) => new Vector3D(-a.X, -a.Y, -a.Z);
        public static Vector3D operator *(Vector3D a, double d) => new Vector3D(a.X * d, a.Y * d, a.Z * d);
        public static Vector3D operator *(double d, Vector3D a) => new Vector3D(a.X * d, a.Y * d, a.Z * d);
        public static Vector3D operator /(Vector3D a, double d) => new Vector3D(a.X / d, a.Y / d, a.Z / d);
        /// <summary>The dot product.</summary>
        public static double operator *(Vector3D a, Vector3D b) => Dot(a, b);
        public static explicit operator Vector2D(Vector3D v) => new Vector2D(v.X, v.Y);
    }

    public class Vector2D
    {
        public double X { get; set; }
        public double Y { get; set; }
        public Vector2D() { }
        public Vector2D(double x, double y) { X = x; Y = y; }
    }

    public class Point2D
    {
        public double X { get; set; }
        public double Y { get; set; }
        public Point2D() { }
        public Point2D(double x, double y) { X = x; Y = y; }
        public static double Distance(Point2D a, Point2D b) => Math.Sqrt((a.X - b.X) * (a.X - b.X) + (a.Y - b.Y) * (a.Y - b.Y));
    }

    /// <summary>A 4x4 matrix, Matrix(row, column), translation in column 3.</summary>
    public class Transformation : ICloneable
    {
        public double[,] Matrix { get; set; } = new double[4, 4];

        public Transformation() { Identity(); }
        /// <summary>Uniform scaling; 1 gives the identity.</summary>
        public Transformation(double scale) { Identity(); Matrix[0, 0] = Matrix[1, 1] = Matrix[2, 2] = scale; }
        public Transformation(double[,] matrix) { Matrix = (double[,])matrix.Clone(); }
        /// <summary>The frame with the given origin and axes (axes as columns).</summary>
        public Transformation(Point3D origin, Vector3D xAxis, Vector3D yAxis, Vector3D zAxis)
        {
            Identity();
            SetColumn(0, xAxis); SetColumn(1, yAxis); SetColumn(2, zAxis); SetColumn(3, origin);
        }

        void SetColumn(int c, Point3D p) { Matrix[0, c] = p.X; Matrix[1, c] = p.Y; Matrix[2, c] = p.Z; }

        public void Identity()
        {
            Matrix = new double[4, 4];
            for (int i = 0; i < 4; i++) Matrix[i, i] = 1;
        }

        public virtual object Clone() => new Transformation(Matrix);

        public void Translation(double dx, double dy, double dz)
        {
            Identity();
            Matrix[0, 3] = dx; Matrix[1, 3] = dy; Matrix[2, 3] = dz;
        }
        public void Translation(Point3D v) => Translation(v.X, v.Y, v.Z);

        /// <summary>Rotation by angle (radians) about an axis through the origin.</summary>
        public void Rotation(double angle, Vector3D axis) => Rotation(angle, axis, new Point3D());

        /// <summary>Rotation by angle (radians) about an axis through center (Rodrigues).</summary>
        public void Rotation(double angle, Vector3D axis, Point3D center)
        {
            var a = (Vector3D)axis.Clone();
            if (!a.Normalize()) { Identity(); return; }
            double c = Math.Cos(angle), s = Math.Sin(angle), t = 1 - c;
            double x = a.X, y = a.Y, z = a.Z;
            Identity();
            Matrix[0, 0] = t * x * x + c; Matrix[0, 1] = t * x * y - s * z; Matrix[0, 2] = t * x * z + s * y;
            Matrix[1, 0] = t * x * y + s * z; Matrix[1, 1] = t * y * y + c; Matrix[1, 2] = t * y * z - s * x;
            Matrix[2, 0] = t * x * z - s * y; Matrix[2, 1] = t * y * z + s * x; Matrix[2, 2] = t * z * z + c;
            SetPivot(center);
        }

        /// <summary>The smallest rotation about center that turns direction 'from' onto 'to'.</summary>
        public void Rotation(Vector3D from, Vector3D to, Point3D center)
        {
            var f = (Vector3D)from.Clone(); var g = (Vector3D)to.Clone();
            if (!f.Normalize() || !g.Normalize()) { Identity(); return; }
            var axis = Vector3D.Cross(f, g);
            double angle = Vector3D.AngleBetween(f, g);
            if (axis.Length < 1e-12)
            {
                if (angle < 1e-6) { Identity(); SetPivot(center); return; }
                // Opposite directions: any axis perpendicular to 'from'.
                axis = Vector3D.Cross(f, Math.Abs(f.X) < 0.9 ? Vector3D.AxisX : Vector3D.AxisY);
            }
            Rotation(angle, axis, center);
        }

        /// <summary>The rotation that carries the frame of plane 'from' onto the frame of plane 'to'.</summary>
        public void Rotation(Plane from, Plane to)
        {
            var a = new Transformation(from.Origin, from.AxisX, from.AxisY, from.AxisZ);
            var b = new Transformation(to.Origin, to.AxisX, to.AxisY, to.AxisZ);
            a.Invert();
            Matrix = (b * a).Matrix;
        }

        void SetPivot(Point3D c)
        {
            // p' = R (p - c) + c
            double x = c.X, y = c.Y, z = c.Z;
            Matrix[0, 3] = x - (Matrix[0, 0] * x + Matrix[0, 1] * y + Matrix[0, 2] * z);
            Matrix[1, 3] = y - (Matrix[1, 0] * x + Matrix[1, 1] * y + Matrix[1, 2] * z);
            Matrix[2, 3] = z - (Matrix[2, 0] * x + Matrix[2, 1] * y + Matrix[2, 2] * z);
        }

        /// <summary>Inverts the matrix in place (Gauss-Jordan).</summary>
        public void Invert()
        {
            var a = (double[,])Matrix.Clone();
            var r = new double[4, 4];
            for (int i = 0; i < 4; i++) r[i, i] = 1;
            for (int col = 0; col < 4; col++)
            {
                int piv = col;
                for (int i = col + 1; i < 4; i++) if (Math.Abs(a[i, col]) > Math.Abs(a[piv, col])) piv = i;
                if (Math.Abs(a[piv, col]) < 1e-300) throw new InvalidOperationException("The transformation cannot be inverted.");
                for (int j = 0; j < 4; j++)
                {
                    (a[col, j], a[piv, j]) = (a[piv, j], a[col, j]);
                    (r[col, j], r[piv, j]) = (r[piv, j], r[col, j]);
                }
                double d = a[col, col];
                for (int j = 0; j < 4; j++) { a[col, j] /= d; r[col, j] /= d; }
                for (int i = 0; i < 4; i++)
                {
                    if (i == col) continue;
                    double f = a[i, col];
                    if (f == 0) continue;
                    for (int j = 0; j < 4; j++) { a[i, j] -= f * a[col, j]; r[i, j] -= f * r[col, j]; }
                }
            }
            Matrix = r;
        }

        public static Transformation operator *(Transformation a, Transformation b)
        {
            var r = new double[4, 4];
            for (int i = 0; i < 4; i++)
                for (int j = 0; j < 4; j++)
                {
                    double s = 0;
                    for (int k = 0; k < 4; k++) s += a.Matrix[i, k] * b.Matrix[k, j];
                    r[i, j] = s;
                }
            return new Transformation(r);
        }

        public static Point3D operator *(Transformation t, Point3D p)
        {
            var q = (Point3D)p.Clone();
            q.TransformBy(t);
            return q;
        }

    }

    /// <summary>Plain matrix helpers.</summary>
    public static class Matrix
    {
        /// <summary>The 4x4 matrix times the 4-vector.</summary>
        public static double[] Multiply4x(double[,] m, double[] v)
        {
            var r = new double[4];
            for (int i = 0; i < 4; i++) r[i] = m[i, 0] * v[0] + m[i, 1] * v[1] + m[i, 2] * v[2] + m[i, 3] * v[3];
            return r;
        }
    }

    public class Identity : Transformation
    {
        public Identity() { }
    }

    /// <summary>A unit quaternion for the camera's rotation.</summary>
    public class Quaternion
    {
        public double X, Y, Z, W;
        public Quaternion() { W = 1; }
        public Quaternion(double x, double y, double z, double w) { X = x; Y = y; Z = z; W = w; }
        /// <summary>From roll (about X), pitch (about Y) and head (about Z), in radians, applied X then Y then Z.</summary>
        public Quaternion(double roll, double pitch, double head)
        {
            double cr = Math.Cos(roll / 2), sr = Math.Sin(roll / 2);
            double cp = Math.Cos(pitch / 2), sp = Math.Sin(pitch / 2);
            double cy = Math.Cos(head / 2), sy = Math.Sin(head / 2);
            W = cr * cp * cy + sr * sp * sy;
            X = sr * cp * cy - cr * sp * sy;
            Y = cr * sp * cy + sr * cp * sy;
            Z = cr * cp * sy - sr * sp * cy;
        }
        /// <summary>Back to roll, pitch and head, the inverse of the three-angle constructor.</summary>
        public void ToEulerAngles(out double roll, out double pitch, out double head)
        {
            roll = Math.Atan2(2 * (W * X + Y * Z), 1 - 2 * (X * X + Y * Y));
            double s = 2 * (W * Y - Z * X);
            pitch = Math.Abs(s) >= 1 ? Math.PI / 2 * Math.Sign(s) : Math.Asin(s);
            head = Math.Atan2(2 * (W * Z + X * Y), 1 - 2 * (Y * Y + Z * Z));
        }
        public Quaternion Clone() => new Quaternion(X, Y, Z, W);
    }

    public class Plane : ICloneable
    {
        public Point3D Origin { get; set; }
        public Vector3D AxisX { get; set; }
        public Vector3D AxisY { get; set; }
        public Vector3D AxisZ { get; set; }

        public Plane() : this(new Point3D(), Vector3D.AxisX, Vector3D.AxisY) { }
        /// <summary>Plane through the origin with the given normal.</summary>
        public Plane(Vector3D normal) : this(new Point3D(), normal) { }
        public Plane(Point3D origin, Vector3D normal)
        {
            Origin = Point3D.Copy(origin);
            AxisZ = normal.AsVector; AxisZ.Normalize();
            var helper = Math.Abs(AxisZ.Z) < 0.9 ? Vector3D.AxisZ : Vector3D.AxisX;
            AxisX = Vector3D.Cross(helper, AxisZ); AxisX.Normalize();
            AxisY = Vector3D.Cross(AxisZ, AxisX); AxisY.Normalize();
        }
        public Plane(Point3D origin, Vector3D xAxis, Vector3D yAxis)
        {
            Origin = Point3D.Copy(origin);
            AxisX = xAxis.AsVector; AxisX.Normalize();
            AxisZ = Vector3D.Cross(xAxis, yAxis); AxisZ.Normalize();
            AxisY = Vector3D.Cross(AxisZ, AxisX); AxisY.Normalize();
        }
        /// <summary>Plane through three points: origin p1, X towards p2. Collinear points give a zero AxisZ.</summary>
        public Plane(Point3D p1, Point3D p2, Point3D p3)
        {
            Origin = Point3D.Copy(p1);
            AxisX = new Vector3D(p1, p2); AxisX.Normalize();
            AxisZ = Vector3D.Cross(new Vector3D(p1, p2), new Vector3D(p1, p3));
            if (AxisZ.Length < 1e-12) { AxisZ = new Vector3D(); AxisY = new Vector3D(); return; }
            AxisZ.Normalize();
            AxisY = Vector3D.Cross(AxisZ, AxisX); AxisY.Normalize();
        }

        public static Plane XY => new Plane(new Point3D(), Vector3D.AxisX, Vector3D.AxisY);
        public static Plane YZ => new Plane(new Point3D(), Vector3D.AxisY, Vector3D.AxisZ);
        public static Plane ZX => new Plane(new Point3D(), Vector3D.AxisZ, Vector3D.AxisX);

        public object Clone() => new Plane { Origin = (Point3D)Origin.Clone(), AxisX = (Vector3D)AxisX.Clone(), AxisY = (Vector3D)AxisY.Clone(), AxisZ = (Vector3D)AxisZ.Clone() };

        /// <summary>Signed distance of a point from the plane.</summary>
        public double DistanceTo(Point3D p) => Vector3D.Dot(p - Origin, AxisZ);

        public void TransformBy(Transformation t)
        {
            Origin.TransformBy(t); AxisX.TransformBy(t); AxisY.TransformBy(t); AxisZ.TransformBy(t);
        }

        /// <summary>Point p in the plane's frame (X, Y along the axes, Z off the plane).</summary>
        internal Point3D ToLocal(Point3D p)
        {
            var d = p - Origin;
            return new Point3D(Vector3D.Dot(d, AxisX), Vector3D.Dot(d, AxisY), Vector3D.Dot(d, AxisZ));
        }
        internal Point3D PointAt(double u, double v) => Origin + AxisX * u + AxisY * v;
    }

    public class Segment3D : ICloneable
    {
        public Point3D P0 { get; set; }
        public Point3D P1 { get; set; }
        public Segment3D() { P0 = new Point3D(); P1 = new Point3D(); }
        public Segment3D(Point3D p0, Point3D p1) { P0 = Point3D.Copy(p0); P1 = Point3D.Copy(p1); }

        public double Length => Point3D.Distance(P0, P1);
        public object Clone() => new Segment3D(P0, P1);

        /// <summary>Parameter of the point's projection on the segment: 0 at P0, 1 at P1.</summary>
        public double Project(Point3D p)
        {
            var d = new Vector3D(P0, P1);
            double l2 = Vector3D.Dot(d, d);
            if (l2 == 0) return 0;
            return Vector3D.Dot(new Vector3D(P0, p), d) / l2;
        }
        public Point3D PointAt(double t) => new Point3D(P0.X + (P1.X - P0.X) * t, P0.Y + (P1.Y - P0.Y) * t, P0.Z + (P1.Z - P0.Z) * t);
    }

    public class IndexTriangle : ICloneable
    {
        public int V1 { get; set; }
        public int V2 { get; set; }
        public int V3 { get; set; }
        public IndexTriangle() { }
        public IndexTriangle(int v1, int v2, int v3) { V1 = v1; V2 = v2; V3 = v3; }
        public virtual object Clone() => new IndexTriangle(V1, V2, V3);
    }

    public class SmoothTriangle : IndexTriangle
    {
        public SmoothTriangle(int v1, int v2, int v3) : base(v1, v2, v3) { }
        public override object Clone() => new SmoothTriangle(V1, V2, V3);
    }

    public class IndexLine
    {
        public int V1 { get; set; }
        public int V2 { get; set; }
        public IndexLine() { }
        public IndexLine(int v1, int v2) { V1 = v1; V2 = v2; }
    }

    public static class Utility
    {
        public static double DegToRad(double deg) => deg * Math.PI / 180.0;
        public static double RadToDeg(double rad) => rad * 180.0 / Math.PI;

        /// <summary>Min and max corners over the entities' bounding boxes (regenerated first); left as they are when no entity has a box.</summary>
        public static void ComputeMinMax(IEnumerable<Entity> entities, ref Point3D min, ref Point3D max)
        {
            Point3D lo = null, hi = null;
            foreach (var e in entities)
            {
                if (e == null) continue;
                e.Regen(0.1);
                if (e.BoxMin == null || e.BoxMax == null) continue;
                if (lo == null) { lo = (Point3D)e.BoxMin.Clone(); hi = (Point3D)e.BoxMax.Clone(); continue; }
                lo = new Point3D(Math.Min(lo.X, e.BoxMin.X), Math.Min(lo.Y, e.BoxMin.Y), Math.Min(lo.Z, e.BoxMin.Z));
                hi = new Point3D(Math.Max(hi.X, e.BoxMax.X), Math.Max(hi.Y, e.BoxMax.Y), Math.Max(hi.Z, e.BoxMax.Z));
            }
            if (lo == null) return;
            min = lo; max = hi;
        }

        internal static void MinMax(IEnumerable<Point3D> pts, out Point3D min, out Point3D max)
        {
            min = null; max = null;
            foreach (var p in pts)
            {
                if (min == null) { min = new Point3D(p.X, p.Y, p.Z); max = new Point3D(p.X, p.Y, p.Z); continue; }
                min.X = Math.Min(min.X, p.X); min.Y = Math.Min(min.Y, p.Y); min.Z = Math.Min(min.Z, p.Z);
                max.X = Math.Max(max.X, p.X); max.Y = Math.Max(max.Y, p.Y); max.Z = Math.Max(max.Z, p.Z);
            }
        }
    }
}
