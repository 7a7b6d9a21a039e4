// Stand-in for the devDept.Geometry part of the devDept.Eyeshot CAD control (not served by any
// registry): points, vectors, planes and transformations, computed for real.
using System;
using System.Collections.Generic;

namespace devDept.Geometry
{
    public enum linearUnitsType { Millimeters, Centimeters, Meters, Inches, Feet }
    public enum lineWeightUnitsType { Millimeters, Centimeters, Pixels, Inches }
    public enum massUnitsType { Grams, Kilograms, Pounds }

    [Serializable]
    public class Point2D : ICloneable, IComparable
    {
        public double X, Y;
        public Point2D() { }
        public Point2D(double x, double y) { X = x; Y = y; }
        public Point2D(Point2D p) { X = p.X; Y = p.Y; }
        /// <summary>The third value is dropped.</summary>
        public Point2D(double x, double y, double z) { X = x; Y = y; }
        public static Point2D Origin => new Point2D(0, 0);
        public double this[int i] { get => i == 0 ? X : Y; set { if (i == 0) X = value; else Y = value; } }
        public double DistanceTo(Point2D p) => Math.Sqrt((p.X - X) * (p.X - X) + (p.Y - Y) * (p.Y - Y));
        public static double Distance(Point2D a, Point2D b) => a.DistanceTo(b);
        public Point3D ConvertTo3D() => new Point3D(X, Y, 0);
        public virtual object Clone() => new Point2D(X, Y);
        public int CompareTo(object obj) { var p = (Point2D)obj; int c = X.CompareTo(p.X); return c != 0 ? c : Y.CompareTo(p.Y); }
        public static Point2D operator +(Point2D a, Point2D b) => new Point2D(a.X + b.X, a.Y + b.Y);
        public static Point2D operator +(Point2D a, Vector2D b) => new Point2D(a.X + b.X, a.Y + b.Y);
        public static Vector2D operator -(Point2D a, Point2D b) => new Vector2D(a.X - b.X, a.Y - b.Y);
        public static Point2D operator -(Point2D a, Vector2D b) => new Point2D(a.X - b.X, a.Y - b.Y);
        public static Point2D operator *(Point2D a, double d) => new Point2D(a.X * d, a.Y * d);
        public static Point2D operator /(Point2D a, double d) => new Point2D(a.X / d, a.Y / d);
        public override bool Equals(object obj) => obj is Point2D p && p.X == X && p.Y == Y;
        public override int GetHashCode() => X.GetHashCode() ^ (Y.GetHashCode() * 31);
        public override string ToString() => string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}, {1}", X, Y);
    }

    [Serializable]
    public class Vector2D : Point2D
    {
        public Vector2D() { }
        public Vector2D(double x, double y) { X = x; Y = y; }
        public Vector2D(Point2D a, Point2D b) { X = b.X - a.X; Y = b.Y - a.Y; }
        public static Vector2D AxisX => new Vector2D(1, 0);
        public static Vector2D AxisY => new Vector2D(0, 1);
        public double Length => Math.Sqrt(X * X + Y * Y);
        public void Normalize() { double l = Length; if (l > 0) { X /= l; Y /= l; } }
        public Vector2D AsNormalized => this / (Length == 0 ? 1 : Length);
        public override object Clone() => new Vector2D(X, Y);
        public static Vector2D operator +(Vector2D a, Vector2D b) => new Vector2D(a.X + b.X, a.Y + b.Y);
        public static Vector2D operator -(Vector2D a, Vector2D b) => new Vector2D(a.X - b.X, a.Y - b.Y);
        public static Vector2D operator -(Vector2D a) => new Vector2D(-a.X, -a.Y);
        public static Vector2D operator *(Vector2D a, double d) => new Vector2D(a.X * d, a.Y * d);
        public static Vector2D operator *(double d, Vector2D a) => new Vector2D(a.X * d, a.Y * d);
        public static Vector2D operator /(Vector2D a, double d) => new Vector2D(a.X / d, a.Y / d);
        public static double Dot(Vector2D a, Vector2D b) => a.X * b.X + a.Y * b.Y;
        public override string ToString() => string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}, {1}", X, Y);
    }

    [Serializable]
    public class Point3D : Point2D
    {
        public double Z;
        public Point3D() { }
        public Point3D(double x, double y) { X = x; Y = y; }
        public Point3D(double x, double y, double z) { X = x; Y = y; Z = z; }
        public Point3D(double[] xyz) { X = xyz[0]; Y = xyz[1]; if (xyz.Length > 2) Z = xyz[2]; }
        public Point3D(Point3D p) { X = p.X; Y = p.Y; Z = p.Z; }
        public static new Point3D Origin => new Point3D(0, 0, 0);
        public new double this[int i]
        {
            get => i == 0 ? X : i == 1 ? Y : Z;
            set { if (i == 0) X = value; else if (i == 1) Y = value; else Z = value; }
        }
        public Vector3D AsVector => new Vector3D(X, Y, Z);
        public double DistanceTo(Point3D p) => Math.Sqrt((p.X - X) * (p.X - X) + (p.Y - Y) * (p.Y - Y) + (p.Z - Z) * (p.Z - Z));
        public static double Distance(Point3D a, Point3D b) => a.DistanceTo(b);
        public static Point3D MidPoint(Point3D a, Point3D b) => new Point3D((a.X + b.X) / 2, (a.Y + b.Y) / 2, (a.Z + b.Z) / 2);
        public void TransformBy(Transformation t) { var p = t * this; X = p.X; Y = p.Y; Z = p.Z; }
        public Point3D TransformBy(Transformation t, bool copy) => t * this;
        public Point2D ConvertTo2D() => new Point2D(X, Y);
        public double[] ToArray() => new[] { X, Y, Z };
        public override object Clone() => new Point3D(X, Y, Z);
        public new int CompareTo(object obj)
        {
            var p = (Point3D)obj; int c = X.CompareTo(p.X); if (c != 0) return c;
            c = Y.CompareTo(p.Y); return c != 0 ? c : Z.CompareTo(p.Z);
        }
        public static Point3D operator +(Point3D a, Point3D b) => new Point3D(a.X + b.X, a.Y + b.Y, a.Z + b.Z);
        public static Point3D operator +(Point3D a, Vector3D b) => new Point3D(a.X + b.X, a.Y + b.Y, a.Z + b.Z);
        public static Vector3D operator -(Point3D a, Point3D b) => new Vector3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
        public static Point3D operator -(Point3D a, Vector3D b) => new Point3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
        public static Point3D operator -(Point3D a) => new Point3D(-a.X, -a.Y, -a.Z);
        public static Point3D operator *(Point3D a, double d) => new Point3D(a.X * d, a.Y * d, a.Z * d);
        public static Point3D operator *(double d, Point3D a) => new Point3D(a.X * d, a.Y * d, a.Z * d);
        public static Point3D operator /(Point3D a, double d) => new Point3D(a.X / d, a.Y / d, a.Z / d);
        public override bool Equals(object obj) => obj is Point3D p && p.X == X && p.Y == Y && p.Z == Z;
        public override int GetHashCode() => X.GetHashCode() ^ (Y.GetHashCode() * 31) ^ (Z.GetHashCode() * 17);
        public override string ToString() => string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}", X, Y, Z);
    }

    [Serializable]
    public class Vector3D : Point3D
    {
        public Vector3D() { }
        public Vector3D(double x, double y) { X = x; Y = y; }
        public Vector3D(double x, double y, double z) { X = x; Y = y; Z = z; }
        public Vector3D(Point3D from, Point3D to) { X = to.X - from.X; Y = to.Y - from.Y; Z = to.Z - from.Z; }
        public Vector3D(Vector3D v) { X = v.X; Y = v.Y; Z = v.Z; }
        public static Vector3D AxisX => new Vector3D(1, 0, 0);
        public static Vector3D AxisY => new Vector3D(0, 1, 0);
        public static Vector3D AxisZ => new Vector3D(0, 0, 1);
        public static Vector3D AxisMinusX => new Vector3D(-1, 0, 0);
        public static Vector3D AxisMinusY => new Vector3D(0, -1, 0);
        public static Vector3D AxisMinusZ => new Vector3D(0, 0, -1);
        public double Length => Math.Sqrt(X * X + Y * Y + Z * Z);
        /// <summary>Angle of the vector's XY projection from the X axis (radians).</summary>
        public double AngleInXY => Math.Atan2(Y, X);
        public bool IsZero => X == 0 && Y == 0 && Z == 0;
        public void Normalize() { double l = Length; if (l > 0) { X /= l; Y /= l; Z /= l; } }
        public Vector3D AsNormalized { get { var v = new Vector3D(this); v.Normalize(); return v; } }
        public Point3D AsPoint => new Point3D(X, Y, Z);
        public void Negate() { X = -X; Y = -Y; Z = -Z; }
        public new void TransformBy(Transformation t) { var v = t.Apply(this); X = v.X; Y = v.Y; Z = v.Z; }
        public static double Dot(Vector3D a, Vector3D b) => a.X * b.X + a.Y * b.Y + a.Z * b.Z;
        public static Vector3D Cross(Vector3D a, Vector3D b) =>
            new Vector3D(a.Y * b.Z - a.Z * b.Y, a.Z * b.X - a.X * b.Z, a.X * b.Y - a.Y * b.X);
        public static Vector3D Subtract(Point3D a, Point3D b) => new Vector3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
        public static Vector3D Subtract(Vector3D a, Vector3D b) => a - b;
        public static double AngleBetween(Vector3D a, Vector3D b)
        {
            double d = a.Length * b.Length;
            return d == 0 ? 0 : Math.Acos(Math.Max(-1, Math.Min(1, Dot(a, b) / d)));
        }
        public override object Clone() => new Vector3D(X, Y, Z);
        public static Vector3D operator +(Vector3D a, Vector3D b) => new Vector3D(a.X + b.X, a.Y + b.Y, a.Z + b.Z);
        public static Vector3D operator -(Vector3D a, Vector3D b) => new Vector3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
        public static Vector3D operator -(Vector3D a) => new Vector3D(-a.X, -a.Y, -a.Z);
        public static Vector3D operator *(Vector3D a, double d) => new Vector3D(a.X * d, a.Y * d, a.Z * d);
        public static Vector3D operator *(double d, Vector3D a) => new Vector3D(a.X * d, a.Y * d, a.Z * d);
        public static Vector3D operator /(Vector3D a, double d) => new Vector3D(a.X / d, a.Y / d, a.Z / d);
        public override bool Equals(object obj) => obj is Vector3D p && p.X == X && p.Y == Y && p.Z == Z;
        public override int GetHashCode() => X.GetHashCode() ^ (Y.GetHashCode() * 31) ^ (Z.GetHashCode() * 17);
        public override string ToString() => string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}, {1}, {2}", X, Y, Z);
    }

    /// <summary>Size along the three axes (used by the volume entity).</summary>
    [Serializable]
    public class Size3D
    {
        public double X, Y, Z;
        public Size3D(double x, double y, double z) { X = x; Y = y; Z = z; }
    }

    /// <summary>Unit quaternion (X, Y, Z, W) used for camera orientation.</summary>
    [Serializable]
    public class Quaternion
    {
        public double X, Y, Z, W = 1;
        public Quaternion() { }
        public Quaternion(double x, double y, double z, double w) { X = x; Y = y; Z = z; W = w; }
        public Quaternion(Vector3D axis, double angleDeg)
        {
            var a = axis.AsNormalized; double h = angleDeg * Math.PI / 360.0, s = Math.Sin(h);
            X = a.X * s; Y = a.Y * s; Z = a.Z * s; W = Math.Cos(h);
        }
    }

    /// <summary>Plane with origin and orthonormal axes; Equation holds (a, b, c, d) of ax+by+cz+d=0.</summary>
    [Serializable]
    public class Plane : ICloneable
    {
        public Point3D Origin;
        public Vector3D AxisX, AxisY, AxisZ;

        public Plane() : this(Point3D.Origin, Vector3D.AxisX, Vector3D.AxisY) { }
        public Plane(Point3D origin, Vector3D normal)
        {
            Origin = (Point3D)origin.Clone();
            AxisZ = normal.AsNormalized;
            Vector3D helper = Math.Abs(AxisZ.Z) < 0.9 ? Vector3D.AxisZ : Vector3D.AxisX;
            // Keeps XY for a Z normal: X axis is the projection of world X (or Y) on the plane.
            Vector3D refX = Math.Abs(AxisZ.X) < 0.9 ? Vector3D.AxisX : Vector3D.AxisY;
            AxisX = (refX - AxisZ * Vector3D.Dot(refX, AxisZ)).AsNormalized;
            AxisY = Vector3D.Cross(AxisZ, AxisX);
        }
        public Plane(Point3D origin, Vector3D xAxis, Vector3D yAxis)
        {
            Origin = (Point3D)origin.Clone();
            AxisX = xAxis.AsNormalized;
            AxisZ = Vector3D.Cross(xAxis, yAxis).AsNormalized;
            AxisY = Vector3D.Cross(AxisZ, AxisX);
        }
        public Plane(Point3D p1, Point3D p2, Point3D p3) : this(p1, p2 - p1, p3 - p1) { }

        public static Plane XY => new Plane(Point3D.Origin, Vector3D.AxisX, Vector3D.AxisY);
        public static Plane YX => new Plane(Point3D.Origin, Vector3D.AxisY, Vector3D.AxisX);
        public static Plane XZ => new Plane(Point3D.Origin, Vector3D.AxisX, Vector3D.AxisZ);
        public static Plane ZX => new Plane(Point3D.Origin, Vector3D.AxisZ, Vector3D.AxisX);
        public static Plane YZ => new Plane(Point3D.Origin, Vector3D.AxisY, Vector3D.AxisZ);
        public static Plane ZY => new Plane(Point3D.Origin, Vector3D.AxisZ, Vector3D.AxisY);

        public Vector3D Normal => AxisZ;
        /// <summary>(a, b, c, d): the normal and the signed offset, d = -normal . origin.</summary>
        public Coefficients Equation => new Coefficients(AxisZ.X, AxisZ.Y, AxisZ.Z, -Vector3D.Dot(AxisZ, Origin.AsVector));
        /// <summary>(a, b, c, d) of the plane equation.</summary>
        [Serializable]
        public class Coefficients
        {
            public double X, Y, Z, W;
            public Coefficients(double x, double y, double z, double w) { X = x; Y = y; Z = z; W = w; }
            public Point3D AsPoint => new Point3D(X, Y, Z);
            public Vector3D AsVector => new Vector3D(X, Y, Z);
        }
        public Point3D PointAt(double u, double v) => Origin + AxisX * u + AxisY * v;
        public Point3D PointAt(Point2D p) => PointAt(p.X, p.Y);
        public Point2D Project(Point3D p) { var d = p - Origin; return new Point2D(Vector3D.Dot(d, AxisX), Vector3D.Dot(d, AxisY)); }
        public double DistanceTo(Point3D p) => Vector3D.Dot(p - Origin, AxisZ);
        public void Translate(double dx, double dy, double dz) { Origin = Origin + new Vector3D(dx, dy, dz); }
        public void Translate(Vector3D v) { Origin = Origin + v; }
        public void Rotate(double angle, Vector3D axis) { TransformBy(new Rotation(angle, axis)); }
        public void Rotate(double angle, Vector3D axis, Point3D center) { TransformBy(new Rotation(angle, axis, center)); }
        public void Flip() { AxisZ = -AxisZ; AxisY = -AxisY; }
        public void TransformBy(Transformation t)
        {
            Origin = t * Origin;
            AxisX = t.Apply(AxisX).AsNormalized; AxisY = t.Apply(AxisY).AsNormalized; AxisZ = t.Apply(AxisZ).AsNormalized;
        }
        public object Clone() => new Plane(Origin, AxisX, AxisY);
        public static bool operator ==(Plane a, Plane b)
        {
            if (ReferenceEquals(a, b)) return true;
            if (a is null || b is null) return false;
            return a.Origin.Equals(b.Origin) && a.AxisX.Equals(b.AxisX) && a.AxisY.Equals(b.AxisY);
        }
        public static bool operator !=(Plane a, Plane b) => !(a == b);
        public override bool Equals(object obj) => obj is Plane p && this == p;
        public override int GetHashCode() => Origin.GetHashCode();
    }

    /// <summary>4x4 affine transformation, row-major, applied to column vectors.</summary>
    [Serializable]
    public class Transformation : ICloneable
    {
        public double[,] Matrix;

        public Transformation() { Identity(); }
        public Transformation(double[,] m) { Matrix = (double[,])m.Clone(); }
        public Transformation(double[] m16)
        {
            Matrix = new double[4, 4];
            for (int i = 0; i < 16; i++) Matrix[i / 4, i % 4] = m16[i];
        }
        /// <summary>Maps world X, Y, Z onto the given axes placed at origin.</summary>
        public Transformation(Point3D origin, Vector3D xAxis, Vector3D yAxis, Vector3D zAxis)
        {
            Matrix = new double[4, 4];
            for (int r = 0; r < 3; r++) { Matrix[r, 0] = xAxis[r]; Matrix[r, 1] = yAxis[r]; Matrix[r, 2] = zAxis[r]; Matrix[r, 3] = origin[r]; }
            Matrix[3, 3] = 1;
        }
        public Transformation(double scale) : this() { for (int i = 0; i < 3; i++) Matrix[i, i] = scale; }

        public double this[int r, int c] { get => Matrix[r, c]; set => Matrix[r, c] = value; }

        public void Identity() { Matrix = new double[4, 4]; for (int i = 0; i < 4; i++) Matrix[i, i] = 1; }
        public bool IsIdentity()
        {
            for (int r = 0; r < 4; r++) for (int c = 0; c < 4; c++) if (Matrix[r, c] != (r == c ? 1 : 0)) return false;
            return true;
        }
        public static Transformation CreateIdentity() => new Transformation();
        public static Transformation CreateTranslation(Vector3D v) => new Translation(v);
        public static Transformation CreateTranslation(double dx, double dy, double dz) => new Translation(dx, dy, dz);

        public void Translation(double dx, double dy, double dz) { Identity(); Matrix[0, 3] = dx; Matrix[1, 3] = dy; Matrix[2, 3] = dz; }
        public void Translation(Vector3D v) => Translation(v.X, v.Y, v.Z);
        public void Rotation(double angleRad, Vector3D axis) => Rotation(angleRad, axis, Point3D.Origin);
        public void Rotation(double angleRad, Vector3D axis, Point3D center)
        {
            var a = axis.AsNormalized;
            double c = Math.Cos(angleRad), s = Math.Sin(angleRad), t = 1 - c;
            double x = a.X, y = a.Y, z = a.Z;
            var m = new double[4, 4];
            m[0, 0] = t * x * x + c; m[0, 1] = t * x * y - s * z; m[0, 2] = t * x * z + s * y;
            m[1, 0] = t * x * y + s * z; m[1, 1] = t * y * y + c; m[1, 2] = t * y * z - s * x;
            m[2, 0] = t * x * z - s * y; m[2, 1] = t * y * z + s * x; m[2, 2] = t * z * z + c;
            m[3, 3] = 1;
            // p' = R (p - center) + center
            for (int r = 0; r < 3; r++)
                m[r, 3] = center[r] - (m[r, 0] * center.X + m[r, 1] * center.Y + m[r, 2] * center.Z);
            Matrix = m;
        }
        public void Scaling(double sx, double sy, double sz) { Identity(); Matrix[0, 0] = sx; Matrix[1, 1] = sy; Matrix[2, 2] = sz; }
        public void Scaling(Point3D center, double sx, double sy, double sz)
        {
            Scaling(sx, sy, sz);
            Matrix[0, 3] = center.X * (1 - sx); Matrix[1, 3] = center.Y * (1 - sy); Matrix[2, 3] = center.Z * (1 - sz);
        }

        /// <summary>Inverts in place (Gauss-Jordan); a singular matrix throws.</summary>
        public void Invert()
        {
            int n = 4; var a = (double[,])Matrix.Clone(); var inv = new double[4, 4];
            for (int i = 0; i < n; i++) inv[i, i] = 1;
            for (int col = 0; col < n; col++)
            {
                int piv = col;
                for (int r = col + 1; r < n; r++) if (Math.Abs(a[r, col]) > Math.Abs(a[piv, col])) piv = r;
                if (Math.Abs(a[piv, col]) < 1e-15) throw new InvalidOperationException("Matrix is singular.");
                if (piv != col) for (int c = 0; c < n; c++) { (a[piv, c], a[col, c]) = (a[col, c], a[piv, c]); (inv[piv, c], inv[col, c]) = (inv[col, c], inv[piv, c]); }
                double d = a[col, col];
                for (int c = 0; c < n; c++) { a[col, c] /= d; inv[col, c] /= d; }
                for (int r = 0; r < n; r++)
                {
                    if (r == col) continue; double f = a[r, col];
                    if (f == 0) continue;
                    for (int c = 0; c < n; c++) { a[r, c] -= f * a[col, c]; inv[r, c] -= f * inv[col, c]; }
                }
            }
            Matrix = inv;
        }

        public double[] MatrixAsVectorByColumn
        {
            get { var v = new double[16]; for (int c = 0; c < 4; c++) for (int r = 0; r < 4; r++) v[c * 4 + r] = Matrix[r, c]; return v; }
        }
        public double[] MatrixAsVectorByRow
        {
            get { var v = new double[16]; for (int r = 0; r < 4; r++) for (int c = 0; c < 4; c++) v[r * 4 + c] = Matrix[r, c]; return v; }
        }

        public Point3D Apply(Point3D p)
        {
            var m = Matrix;
            double x = m[0, 0] * p.X + m[0, 1] * p.Y + m[0, 2] * p.Z + m[0, 3];
            double y = m[1, 0] * p.X + m[1, 1] * p.Y + m[1, 2] * p.Z + m[1, 3];
            double z = m[2, 0] * p.X + m[2, 1] * p.Y + m[2, 2] * p.Z + m[2, 3];
            double w = m[3, 0] * p.X + m[3, 1] * p.Y + m[3, 2] * p.Z + m[3, 3];
            if (w != 1 && w != 0) { x /= w; y /= w; z /= w; }
            return new Point3D(x, y, z);
        }
        /// <summary>Directions ignore the translation part.</summary>
        public Vector3D Apply(Vector3D v)
        {
            var m = Matrix;
            return new Vector3D(m[0, 0] * v.X + m[0, 1] * v.Y + m[0, 2] * v.Z,
                                m[1, 0] * v.X + m[1, 1] * v.Y + m[1, 2] * v.Z,
                                m[2, 0] * v.X + m[2, 1] * v.Y + m[2, 2] * v.Z);
        }

        public static Transformation operator *(Transformation a, Transformation b)
        {
            var m = new double[4, 4];
            for (int r = 0; r < 4; r++) for (int c = 0; c < 4; c++)
                { double s = 0; for (int k = 0; k < 4; k++) s += a.Matrix[r, k] * b.Matrix[k, c]; m[r, c] = s; }
            return new Transformation(m);
        }
        public static Point3D operator *(Transformation t, Point3D p) => t.Apply(p);
        public static Vector3D operator *(Transformation t, Vector3D v) => t.Apply(v);
        public virtual object Clone() => new Transformation(Matrix);
    }

    [Serializable]
    public class Translation : Transformation
    {
        public Translation(double dx, double dy, double dz) { Translation(dx, dy, dz); }
        public Translation(double dx, double dy) { Translation(dx, dy, 0); }
        public Translation(Vector3D v) { Translation(v.X, v.Y, v.Z); }
    }

    [Serializable]
    public class Rotation : Transformation
    {
        public Rotation(double angleRad, Vector3D axis) { Rotation(angleRad, axis); }
        public Rotation(double angleRad, Vector3D axis, Point3D center) { Rotation(angleRad, axis, center); }
    }

    [Serializable]
    public class Scaling : Transformation
    {
        public Scaling(double s) { Scaling(s, s, s); }
        public Scaling(double sx, double sy, double sz) { Scaling(sx, sy, sz); }
        public Scaling(Point3D center, double s) { Scaling(center, s, s, s); }
        public Scaling(Point3D center, double sx, double sy, double sz) { Scaling(center, sx, sy, sz); }
    }

    public static class Utility
    {
        public const double Epsilon = 1e-12;
        public static double DegToRad(double deg) => deg * Math.PI / 180.0;
        public static double RadToDeg(double rad) => rad * 180.0 / Math.PI;
        public static bool IsZero(double v) => Math.Abs(v) < Epsilon;
        public static float[] ToFloatArray(this double[] values)
        {
            var f = new float[values.Length]; for (int i = 0; i < f.Length; i++) f[i] = (float)values[i]; return f;
        }
        /// <summary>Bounding box of the points (min and max corners).</summary>
        public static void BoundingBox(IList<Point3D> points, out Point3D min, out Point3D max)
        {
            min = new Point3D(double.MaxValue, double.MaxValue, double.MaxValue);
            max = new Point3D(double.MinValue, double.MinValue, double.MinValue);
            foreach (var p in points)
            {
                if (p.X < min.X) min.X = p.X; if (p.Y < min.Y) min.Y = p.Y; if (p.Z < min.Z) min.Z = p.Z;
                if (p.X > max.X) max.X = p.X; if (p.Y > max.Y) max.Y = p.Y; if (p.Z > max.Z) max.Z = p.Z;
            }
        }
    }
}
