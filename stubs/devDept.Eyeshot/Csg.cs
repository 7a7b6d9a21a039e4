// Stand-in for the boolean operations of the devDept.Eyeshot CAD control (not served by any
// registry): union and difference of closed triangle sets with a BSP tree (the usual
// constructive-solid-geometry method), used by Brep.Difference and Solid/Brep.ExtrudeAdd/ExtrudeRemove.
using System;
using System.Collections.Generic;
using System.Linq;
using devDept.Geometry;

namespace devDept.Eyeshot.Entities
{
    internal static class Csg
    {
        const double Eps = 1e-5;

        sealed class Poly
        {
            public List<Point3D> V; public Vector3D N; public double W;
            public Poly(List<Point3D> v)
            {
                V = v;
                N = Vector3D.Cross(v[1] - v[0], v[2] - v[0]).AsNormalized;
                W = Vector3D.Dot(N, v[0].AsVector);
            }
            Poly(List<Point3D> v, Vector3D n, double w) { V = v; N = n; W = w; }
            public Poly Flipped() { var v = new List<Point3D>(V); v.Reverse(); return new Poly(v, -N, -W); }
            public Poly With(List<Point3D> v) => new Poly(v, N, W);
        }

        sealed class Node
        {
            Vector3D n; double w; bool hasPlane;
            Node front, back;
            List<Poly> polys = new List<Poly>();

            public Node(List<Poly> list) { if (list.Count > 0) Build(list); }

            public void Invert()
            {
                polys = polys.Select(p => p.Flipped()).ToList();
                if (hasPlane) { n = -n; w = -w; }
                front?.Invert(); back?.Invert();
                var t = front; front = back; back = t;
            }

            public List<Poly> Clip(List<Poly> list)
            {
                if (!hasPlane) return new List<Poly>(list);
                var f = new List<Poly>(); var b = new List<Poly>();
                foreach (var p in list) Split(p, f, b, f, b);
                f = front != null ? front.Clip(f) : f;
                b = back != null ? back.Clip(b) : new List<Poly>();
                f.AddRange(b); return f;
            }

            public void ClipTo(Node other)
            {
                polys = other.Clip(polys);
                front?.ClipTo(other); back?.ClipTo(other);
            }

            public List<Poly> All()
            {
                var r = new List<Poly>(polys);
                if (front != null) r.AddRange(front.All());
                if (back != null) r.AddRange(back.All());
                return r;
            }

            public void Build(List<Poly> list)
            {
                if (list.Count == 0) return;
                if (!hasPlane) { n = list[0].N; w = list[0].W; hasPlane = true; }
                var f = new List<Poly>(); var b = new List<Poly>();
                foreach (var p in list) Split(p, polys, polys, f, b);
                if (f.Count > 0) { if (front == null) front = new Node(new List<Poly>()); front.Build(f); }
                if (b.Count > 0) { if (back == null) back = new Node(new List<Poly>()); back.Build(b); }
            }

            void Split(Poly p, List<Poly> coFront, List<Poly> coBack, List<Poly> f, List<Poly> b)
            {
                const int CO = 0, FR = 1, BK = 2, SP = 3;
                int type = 0; var types = new int[p.V.Count];
                for (int i = 0; i < p.V.Count; i++)
                {
                    double t = Vector3D.Dot(n, p.V[i].AsVector) - w;
                    int ty = t < -Eps ? BK : t > Eps ? FR : CO;
                    type |= ty; types[i] = ty;
                }
                switch (type)
                {
                    case CO: (Vector3D.Dot(n, p.N) > 0 ? coFront : coBack).Add(p); break;
                    case FR: f.Add(p); break;
                    case BK: b.Add(p); break;
                    default:
                        var fv = new List<Point3D>(); var bv = new List<Point3D>();
                        for (int i = 0; i < p.V.Count; i++)
                        {
                            int j = (i + 1) % p.V.Count; int ti = types[i], tj = types[j];
                            Point3D vi = p.V[i], vj = p.V[j];
                            if (ti != BK) fv.Add(vi);
                            if (ti != FR) bv.Add(ti != BK ? (Point3D)vi.Clone() : vi);
                            if ((ti | tj) == SP)
                            {
                                double t = (w - Vector3D.Dot(n, vi.AsVector)) / Vector3D.Dot(n, vj - vi);
                                var v = vi + (vj - vi) * t;
                                fv.Add(v); bv.Add((Point3D)v.Clone());
                            }
                        }
                        if (fv.Count >= 3) f.Add(p.With(fv));
                        if (bv.Count >= 3) b.Add(p.With(bv));
                        break;
                }
            }
        }

        static List<Poly> ToPolys(Entity e)
        {
            var r = new List<Poly>();
            foreach (var t in e.facets)
            {
                var a = e._vertices[t.V1]; var b = e._vertices[t.V2]; var c = e._vertices[t.V3];
                if (Vector3D.Cross(b - a, c - a).Length < 1e-12) continue;
                r.Add(new Poly(new List<Point3D> { (Point3D)a.Clone(), (Point3D)b.Clone(), (Point3D)c.Clone() }));
            }
            return r;
        }

        static void Store(Entity e, List<Poly> polys)
        {
            var v = new List<Point3D>(); var t = new List<IndexTriangle>();
            foreach (var p in polys)
            {
                int b = v.Count; v.AddRange(p.V);
                for (int i = 1; i + 1 < p.V.Count; i++) t.Add(new IndexTriangle(b, b + i, b + i + 1));
            }
            e._vertices = v.ToArray(); e.facets = t;
        }

        static bool BoxesMeet(Entity a, Entity b)
        {
            Utility.BoundingBox(a._vertices, out var amin, out var amax);
            Utility.BoundingBox(b._vertices, out var bmin, out var bmax);
            return amin.X <= bmax.X && bmin.X <= amax.X && amin.Y <= bmax.Y && bmin.Y <= amax.Y && amin.Z <= bmax.Z && bmin.Z <= amax.Z;
        }

        /// <summary>target becomes target minus tool.</summary>
        internal static void Subtract(Entity target, Entity tool)
        {
            if (target.facets.Count == 0 || tool.facets.Count == 0 || !BoxesMeet(target, tool)) return;
            var a = new Node(ToPolys(target)); var b = new Node(ToPolys(tool));
            a.Invert(); a.ClipTo(b); b.ClipTo(a); b.Invert(); b.ClipTo(a); b.Invert();
            a.Build(b.All()); a.Invert();
            Store(target, a.All());
        }

        /// <summary>target becomes target united with tool.</summary>
        internal static void Unite(Entity target, Entity tool)
        {
            if (tool.facets.Count == 0) return;
            if (target.facets.Count == 0 || !BoxesMeet(target, tool))
            {
                int off = target._vertices.Length;
                target._vertices = target._vertices.Concat(tool._vertices.Select(p => (Point3D)p.Clone())).ToArray();
                target.facets.AddRange(tool.facets.Select(t => new IndexTriangle(t.V1 + off, t.V2 + off, t.V3 + off)));
                return;
            }
            var a = new Node(ToPolys(target)); var b = new Node(ToPolys(tool));
            a.ClipTo(b); b.ClipTo(a); b.Invert(); b.ClipTo(a); b.Invert();
            a.Build(b.All());
            Store(target, a.All());
        }
    }
}
