// Stand-in for Garretor.DXFParser: reads the ENTITIES of an ASCII DXF file (LINE, ARC, CIRCLE, SPLINE,
// LWPOLYLINE and old-style POLYLINE) and joins them into areas: chains of entities whose ends meet within
// a distance, each entity oriented along the chain. Written from the program's callers (CADForm1).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace Garretor.DXFParser
{
    public class DXFWork
    {
        public enum Type { LINE, CIRCLE, ARC, SPLINE, LWPOLYLINE }

        /// <summary>The drawing corner the first area (and each open chain) starts nearest to.</summary>
        public enum StartingPositin { LeftUp, LeftLow, RightUp, RightLow }

        public class DXFPoint
        {
            public double X { get; set; }
            public double Y { get; set; }
            public DXFPoint() { }
            public DXFPoint(double x, double y) { X = x; Y = y; }
            public double DistanceTo(DXFPoint p) => Math.Sqrt((X - p.X) * (X - p.X) + (Y - p.Y) * (Y - p.Y));
        }

        /// <summary>AutoCAD colour index of an entity; 256 = ByLayer, 0 = ByBlock.</summary>
        public class DXFColor
        {
            public short Index { get; set; } = 256;
            public bool IsByLayer => Index == 256;
            public bool IsByBlock => Index == 0;
        }

        /// <summary>One entity. LINE: start, end. ARC: start, mid, end. CIRCLE: the start (= end) point.
        /// SPLINE and LWPOLYLINE: the sampled points (bulges sampled).</summary>
        public class DXFEntity
        {
            public Type type { get; set; }
            public DXFColor color { get; set; } = new DXFColor();
            public string Layer { get; set; } = "0";
            public List<DXFPoint> points { get; set; } = new List<DXFPoint>();
            public DXFPoint center { get; set; } = new DXFPoint();
            public double radius { get; set; }
            /// <summary>A closed shape (circle, closed polyline or spline) forms an area of its own.</summary>
            public bool Closed { get; set; }
            public DXFPoint First => points[0];
            public DXFPoint Last => points[points.Count - 1];
            public void Reverse() => points.Reverse();
        }

        public class DXFEntityArea
        {
            public List<DXFEntity> Entities { get; set; } = new List<DXFEntity>();
            public bool IsClose { get; set; }
        }

        /// <summary>Reads the file and appends its areas to <paramref name="areas"/>.</summary>
        /// <param name="combDistance">Ends closer than this are joined.</param>
        /// <param name="precision">Largest distance between a sampled curve and its chords.</param>
        public static void GetDxfEntities(string file, List<DXFEntityArea> areas, double combDistance, double precision, StartingPositin start)
        {
            var entities = ReadEntities(File.ReadAllLines(file), precision);
            areas.AddRange(BuildAreas(entities, combDistance, start));
        }

        // ---------------------------------------------------------------- reading

        sealed class Group { public int Code; public string Value; public double D => double.Parse(Value.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture); }

        static List<Group> ReadGroups(string[] lines)
        {
            var groups = new List<Group>();
            for (int i = 0; i + 1 < lines.Length; i += 2)
            {
                if (!int.TryParse(lines[i].Trim(), out int code)) throw new FormatException($"DXF group code expected at line {i + 1}");
                groups.Add(new Group { Code = code, Value = lines[i + 1] });
            }
            return groups;
        }

        /// <summary>Parses the ENTITIES section into entities (points already oriented as drawn).</summary>
        public static List<DXFEntity> ReadEntities(string[] lines, double precision)
        {
            if (precision <= 0) precision = 0.05;
            var g = ReadGroups(lines);
            var result = new List<DXFEntity>();
            int i = 0;
            while (i < g.Count && !(g[i].Code == 2 && g[i].Value.Trim() == "ENTITIES" && i > 0 && g[i - 1].Value.Trim() == "SECTION")) i++;
            i++;
            while (i < g.Count)
            {
                string name = g[i].Value.Trim();
                if (g[i].Code != 0) { i++; continue; }
                if (name == "ENDSEC" || name == "EOF") break;
                int j = i + 1;
                while (j < g.Count && g[j].Code != 0) j++;
                var body = g.GetRange(i + 1, j - i - 1);
                i = j;
                DXFEntity e = null;
                switch (name)
                {
                    case "LINE": e = Line(body); break;
                    case "CIRCLE": e = Circle(body); break;
                    case "ARC": e = Arc(body); break;
                    case "LWPOLYLINE": e = LwPolyline(body, precision); break;
                    case "SPLINE": e = Spline(body, precision); break;
                    case "POLYLINE":
                        var verts = new List<List<Group>>();
                        while (i < g.Count && g[i].Value.Trim() == "VERTEX")
                        {
                            j = i + 1; while (j < g.Count && g[j].Code != 0) j++;
                            verts.Add(g.GetRange(i + 1, j - i - 1)); i = j;
                        }
                        if (i < g.Count && g[i].Value.Trim() == "SEQEND") { i++; while (i < g.Count && g[i].Code != 0) i++; }
                        e = Polyline(body, verts, precision); break;
                }
                if (e != null && e.points.Count > 0)
                {
                    foreach (var p in body)
                    {
                        if (p.Code == 62) e.color.Index = short.Parse(p.Value.Trim(), CultureInfo.InvariantCulture);
                        else if (p.Code == 8) e.Layer = p.Value.Trim();
                    }
                    result.Add(e);
                }
            }
            return result;
        }

        static double Get(List<Group> b, int code, double def = 0) { var x = b.FirstOrDefault(p => p.Code == code); return x == null ? def : x.D; }

        static DXFEntity Line(List<Group> b) => new DXFEntity
        {
            type = Type.LINE,
            points = { new DXFPoint(Get(b, 10), Get(b, 20)), new DXFPoint(Get(b, 11), Get(b, 21)) }
        };

        static DXFEntity Circle(List<Group> b)
        {
            double cx = Get(b, 10), cy = Get(b, 20), r = Get(b, 40);
            return new DXFEntity { type = Type.CIRCLE, center = new DXFPoint(cx, cy), radius = r, Closed = true, points = { new DXFPoint(cx + r, cy) } };
        }

        static DXFEntity Arc(List<Group> b)
        {
            double cx = Get(b, 10), cy = Get(b, 20), r = Get(b, 40), a0 = Get(b, 50) * Math.PI / 180, a1 = Get(b, 51) * Math.PI / 180;
            while (a1 <= a0) a1 += 2 * Math.PI;
            double am = (a0 + a1) / 2;
            return new DXFEntity
            {
                type = Type.ARC, center = new DXFPoint(cx, cy), radius = r,
                points = { OnCircle(cx, cy, r, a0), OnCircle(cx, cy, r, am), OnCircle(cx, cy, r, a1) }
            };
        }

        static DXFPoint OnCircle(double cx, double cy, double r, double a) => new DXFPoint(cx + r * Math.Cos(a), cy + r * Math.Sin(a));

        static DXFEntity LwPolyline(List<Group> b, double precision)
        {
            var v = new List<(double x, double y, double bulge)>();
            bool closed = ((int)Get(b, 70) & 1) == 1;
            foreach (var p in b)
            {
                if (p.Code == 10) v.Add((p.D, 0, 0));
                else if (p.Code == 20 && v.Count > 0) v[v.Count - 1] = (v[v.Count - 1].x, p.D, 0);
                else if (p.Code == 42 && v.Count > 0) v[v.Count - 1] = (v[v.Count - 1].x, v[v.Count - 1].y, p.D);
            }
            return PolyFromVertices(v, closed, precision);
        }

        static DXFEntity Polyline(List<Group> b, List<List<Group>> verts, double precision)
        {
            bool closed = ((int)Get(b, 70) & 1) == 1;
            var v = verts.Select(x => (Get(x, 10), Get(x, 20), Get(x, 42))).ToList();
            return PolyFromVertices(v, closed, precision);
        }

        /// <summary>Vertices with bulges (tan of a quarter of the included angle, positive = counter-clockwise).</summary>
        static DXFEntity PolyFromVertices(List<(double x, double y, double bulge)> v, bool closed, double precision)
        {
            var e = new DXFEntity { type = Type.LWPOLYLINE, Closed = closed };
            if (v.Count == 0) return e;
            int n = closed ? v.Count : v.Count - 1;
            e.points.Add(new DXFPoint(v[0].x, v[0].y));
            for (int k = 0; k < n; k++)
            {
                var a = v[k]; var c = v[(k + 1) % v.Count];
                if (Math.Abs(a.bulge) > 1e-12) AddBulge(e.points, a.x, a.y, c.x, c.y, a.bulge, precision);
                e.points.Add(new DXFPoint(c.x, c.y));
            }
            return e;
        }

        /// <summary>Adds the inner points of a bulged segment (the end point is added by the caller).</summary>
        static void AddBulge(List<DXFPoint> pts, double x0, double y0, double x1, double y1, double bulge, double precision)
        {
            double chord = Math.Sqrt((x1 - x0) * (x1 - x0) + (y1 - y0) * (y1 - y0));
            if (chord < 1e-12) return;
            double theta = 4 * Math.Atan(bulge);                 // signed included angle
            double r = chord / (2 * Math.Sin(Math.Abs(theta) / 2));
            double mx = (x0 + x1) / 2, my = (y0 + y1) / 2;
            double nx = -(y1 - y0) / chord, ny = (x1 - x0) / chord; // left normal of the chord
            // the centre lies left of the chord for a counter-clockwise arc under 180 degrees, right for a clockwise one
            double h = r * Math.Cos(theta / 2) * Math.Sign(theta);
            double cx = mx + nx * h, cy = my + ny * h;
            double a0 = Math.Atan2(y0 - cy, x0 - cx);
            int steps = Segments(r, Math.Abs(theta), precision);
            for (int s = 1; s < steps; s++) pts.Add(OnCircle(cx, cy, r, a0 + theta * s / steps));
        }

        /// <summary>Number of chords keeping the sagitta of an arc under precision.</summary>
        static int Segments(double r, double sweep, double precision)
        {
            if (r <= precision) return Math.Max(1, (int)Math.Ceiling(sweep / (Math.PI / 2)));
            double maxStep = 2 * Math.Acos(1 - precision / r);
            return Math.Max(1, Math.Min(10000, (int)Math.Ceiling(sweep / maxStep)));
        }

        static DXFEntity Spline(List<Group> b, double precision)
        {
            int flags = (int)Get(b, 70), degree = (int)Get(b, 71, 3);
            var knots = new List<double>(); var weights = new List<double>();
            var ctrl = new List<DXFPoint>(); var fit = new List<DXFPoint>();
            foreach (var p in b)
            {
                switch (p.Code)
                {
                    case 40: knots.Add(p.D); break;
                    case 41: weights.Add(p.D); break;
                    case 10: ctrl.Add(new DXFPoint(p.D, 0)); break;
                    case 20: if (ctrl.Count > 0) ctrl[ctrl.Count - 1].Y = p.D; break;
                    case 11: fit.Add(new DXFPoint(p.D, 0)); break;
                    case 21: if (fit.Count > 0) fit[fit.Count - 1].Y = p.D; break;
                }
            }
            var e = new DXFEntity { type = Type.SPLINE, Closed = (flags & 1) == 1 };
            if (ctrl.Count > degree && knots.Count == ctrl.Count + degree + 1)
            {
                if (weights.Count != ctrl.Count) weights = Enumerable.Repeat(1.0, ctrl.Count).ToList();
                double t0 = knots[degree], t1 = knots[ctrl.Count];
                Func<double, DXFPoint> at = t => DeBoor(degree, knots, ctrl, weights, t);
                e.points.Add(at(t0));
                Refine(e.points, at, t0, t1, precision, 0);
            }
            else if (fit.Count > 1) e.points.AddRange(fit);
            else e.points.AddRange(ctrl);
            return e;
        }

        /// <summary>Adds points of the curve on (t0, t1] until each chord is within precision of the curve.</summary>
        static void Refine(List<DXFPoint> pts, Func<double, DXFPoint> at, double t0, double t1, double precision, int depth)
        {
            var a = at(t0); var c = at(t1); double tm = (t0 + t1) / 2; var m = at(tm);
            double q1 = (3 * t0 + t1) / 4, q3 = (t0 + 3 * t1) / 4;
            bool flat = depth >= 4 && Dev(a, c, m) <= precision && Dev(a, c, at(q1)) <= precision && Dev(a, c, at(q3)) <= precision;
            if (flat || depth >= 16) { pts.Add(c); return; }
            Refine(pts, at, t0, tm, precision, depth + 1);
            Refine(pts, at, tm, t1, precision, depth + 1);
        }

        static double Dev(DXFPoint a, DXFPoint c, DXFPoint m)
        {
            double len = a.DistanceTo(c);
            if (len < 1e-12) return a.DistanceTo(m);
            return Math.Abs((c.X - a.X) * (a.Y - m.Y) - (a.X - m.X) * (c.Y - a.Y)) / len;
        }

        /// <summary>Point of a rational B-spline at t (de Boor's algorithm in homogeneous coordinates).</summary>
        static DXFPoint DeBoor(int p, List<double> U, List<DXFPoint> P, List<double> W, double t)
        {
            int n = P.Count - 1, k = p;
            if (t >= U[n + 1]) k = n; else while (k < n && !(t >= U[k] && t < U[k + 1])) k++;
            var dx = new double[p + 1]; var dy = new double[p + 1]; var dw = new double[p + 1];
            for (int j = 0; j <= p; j++) { int idx = j + k - p; dw[j] = W[idx]; dx[j] = P[idx].X * W[idx]; dy[j] = P[idx].Y * W[idx]; }
            for (int r = 1; r <= p; r++)
                for (int j = p; j >= r; j--)
                {
                    double den = U[j + 1 + k - r] - U[j + k - p];
                    double alpha = den == 0 ? 0 : (t - U[j + k - p]) / den;
                    dx[j] = (1 - alpha) * dx[j - 1] + alpha * dx[j];
                    dy[j] = (1 - alpha) * dy[j - 1] + alpha * dy[j];
                    dw[j] = (1 - alpha) * dw[j - 1] + alpha * dw[j];
                }
            return new DXFPoint(dx[p] / dw[p], dy[p] / dw[p]);
        }

        // ---------------------------------------------------------------- joining

        static DXFPoint Corner(List<DXFEntity> es, StartingPositin start)
        {
            var all = es.SelectMany(e => e.points).ToList();
            double minX = all.Min(p => p.X), maxX = all.Max(p => p.X), minY = all.Min(p => p.Y), maxY = all.Max(p => p.Y);
            bool right = start == StartingPositin.RightLow || start == StartingPositin.RightUp;
            bool low = start == StartingPositin.RightLow || start == StartingPositin.LeftLow;
            return new DXFPoint(right ? maxX : minX, low ? minY : maxY);
        }

        /// <summary>Joins entities into areas. The area whose free end lies nearest the start corner comes first;
        /// each open chain starts at its end nearer the corner.</summary>
        public static List<DXFEntityArea> BuildAreas(List<DXFEntity> entities, double combDistance, StartingPositin start)
        {
            var areas = new List<DXFEntityArea>();
            if (entities.Count == 0) return areas;
            var corner = Corner(entities, start);
            var free = new List<DXFEntity>(entities);
            while (free.Count > 0)
            {
                // the entity with an end nearest the corner starts the next area, oriented from that end
                DXFEntity first = null; bool rev = false; double best = double.MaxValue;
                foreach (var e in free)
                {
                    double d0 = e.First.DistanceTo(corner), d1 = e.Last.DistanceTo(corner);
                    if (d0 < best) { best = d0; first = e; rev = false; }
                    if (d1 < best) { best = d1; first = e; rev = true; }
                }
                free.Remove(first);
                if (rev && !first.Closed) first.Reverse();
                var chain = new List<DXFEntity> { first };
                if (!first.Closed)
                {
                    Extend(chain, free, combDistance, atEnd: true);
                    Extend(chain, free, combDistance, atEnd: false);
                }
                bool isClose = first.Closed || (chain.Count > 1 && chain[chain.Count - 1].Last.DistanceTo(chain[0].First) <= combDistance)
                               || (chain.Count == 1 && chain[0].Last.DistanceTo(chain[0].First) <= combDistance && chain[0].points.Count > 2);
                if (!isClose && chain[chain.Count - 1].Last.DistanceTo(corner) < chain[0].First.DistanceTo(corner))
                {
                    chain.Reverse();
                    foreach (var e in chain) e.Reverse();
                }
                areas.Add(new DXFEntityArea { Entities = chain, IsClose = isClose });
            }
            return areas;
        }

        static void Extend(List<DXFEntity> chain, List<DXFEntity> free, double combDistance, bool atEnd)
        {
            while (true)
            {
                var tip = atEnd ? chain[chain.Count - 1].Last : chain[0].First;
                if (chain.Count > 1 && chain[chain.Count - 1].Last.DistanceTo(chain[0].First) <= combDistance) return; // loop closed
                DXFEntity next = null; bool rev = false; double best = double.MaxValue;
                foreach (var e in free)
                {
                    if (e.Closed) continue;
                    double d0 = e.First.DistanceTo(tip), d1 = e.Last.DistanceTo(tip);
                    if (atEnd) { if (d0 < best) { best = d0; next = e; rev = false; } if (d1 < best) { best = d1; next = e; rev = true; } }
                    else { if (d1 < best) { best = d1; next = e; rev = false; } if (d0 < best) { best = d0; next = e; rev = true; } }
                }
                if (next == null || best > combDistance) return;
                free.Remove(next);
                if (rev) next.Reverse();
                if (atEnd) chain.Add(next); else chain.Insert(0, next);
            }
        }
    }
}
