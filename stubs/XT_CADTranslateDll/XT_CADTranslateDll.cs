// Stand-in for XT_CADTranslateDll, the DXF translator of the old CADForm: a drawing is a list of curves,
// each a polyline (x,y interleaved in pgfPos) with the pen (ACI colour 1..8, more = other) it was drawn in.
// Written from CADForm's calls; the file is read with the Garretor.DXFParser stand-in.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Garretor.DXFParser;

public static class XT_CADTranslateDll
{
    public class tXT_CADTranslateDll_Curve
    {
        public int nCount;                       // points
        public int iPen;
        public double[] pgfPos = new double[0];  // x0, y0, x1, y1, ...
        internal bool Joined;                    // continues the curve before it (set by CombHeadTrail)
        internal tXT_CADTranslateDll_Curve Copy() => new tXT_CADTranslateDll_Curve { nCount = nCount, iPen = iPen, pgfPos = (double[])pgfPos.Clone(), Joined = Joined };
    }

    public class tXT_CADTranslateDll_Drawing
    {
        public int nCount;                       // curves
        public tXT_CADTranslateDll_Curve[] pgCurve = new tXT_CADTranslateDll_Curve[0];
        internal static tXT_CADTranslateDll_Drawing Of(List<tXT_CADTranslateDll_Curve> c) => new tXT_CADTranslateDll_Drawing { nCount = c.Count, pgCurve = c.ToArray() };
    }

    const double Precision = 0.05;

    public static void Init() { }
    public static void DeInit() { }

    /// <summary>Every LINE, ARC, CIRCLE, SPLINE and (LW)POLYLINE of the file as one curve, in file order.
    /// Arcs and circles are sampled to chords within 0.05; a ByLayer colour is the layer's, ByBlock is 7.</summary>
    public static tXT_CADTranslateDll_Drawing GetDrawing(string fileName)
    {
        var lines = File.ReadAllLines(fileName);
        var layers = LayerColours(lines);
        var curves = new List<tXT_CADTranslateDll_Curve>();
        foreach (var e in DXFWork.ReadEntities(lines, Precision))
        {
            var pts = e.type == DXFWork.Type.CIRCLE ? Sample(e.center, e.radius, 0, 2 * Math.PI)
                    : e.type == DXFWork.Type.ARC ? Sample(e.center, e.radius, Angle(e, e.points[0]), Angle(e, e.points[2]))
                    : e.points.Select(p => (p.X, p.Y)).ToList();
            int pen = e.color.IsByLayer ? (layers.TryGetValue(e.Layer, out int c) ? c : 7) : e.color.IsByBlock ? 7 : e.color.Index;
            curves.Add(new tXT_CADTranslateDll_Curve { nCount = pts.Count, iPen = pen, pgfPos = pts.SelectMany(p => new[] { p.Item1, p.Item2 }).ToArray() });
        }
        return tXT_CADTranslateDll_Drawing.Of(curves);
    }

    static double Angle(DXFWork.DXFEntity e, DXFWork.DXFPoint p) => Math.Atan2(p.Y - e.center.Y, p.X - e.center.X);

    static List<(double, double)> Sample(DXFWork.DXFPoint c, double r, double a0, double a1)
    {
        while (a1 <= a0) a1 += 2 * Math.PI;
        double step = r > Precision ? 2 * Math.Acos(1 - Precision / r) : Math.PI / 2;
        int n = Math.Max(1, Math.Min(10000, (int)Math.Ceiling((a1 - a0) / step)));
        var pts = new List<(double, double)>();
        for (int i = 0; i <= n; i++) { double a = a0 + (a1 - a0) * i / n; pts.Add((c.X + r * Math.Cos(a), c.Y + r * Math.Sin(a))); }
        return pts;
    }

    /// <summary>Layer name -> colour from the LAYER table (a negative colour marks a layer that is off).</summary>
    static Dictionary<string, int> LayerColours(string[] lines)
    {
        var d = new Dictionary<string, int>();
        string name = null; bool inLayer = false;
        for (int i = 0; i + 1 < lines.Length; i += 2)
        {
            string code = lines[i].Trim(), v = lines[i + 1].Trim();
            if (code == "0") { inLayer = v == "LAYER"; name = null; if (v == "ENTITIES") break; }
            else if (inLayer && code == "2") name = v;
            else if (inLayer && code == "62" && name != null && int.TryParse(v, out int c)) d[name] = Math.Abs(c);
        }
        return d;
    }

    /// <summary>Orders the curves into chains: a curve whose start or end lies within dist of a chain's free
    /// end joins it (reversed if needed) and its first point is moved onto that end. Chains start from the
    /// lower-left of the drawing. The input is not changed.</summary>
    public static tXT_CADTranslateDll_Drawing CombHeadTrail(tXT_CADTranslateDll_Drawing drawing, double dist)
    {
        var src = drawing.pgCurve.Where(c => c.nCount > 0).ToList();
        var ents = src.Select((c, i) =>
        {
            var e = new DXFWork.DXFEntity { type = DXFWork.Type.LWPOLYLINE, Layer = i.ToString() };
            for (int k = 0; k < c.nCount; k++) e.points.Add(new DXFWork.DXFPoint(c.pgfPos[2 * k], c.pgfPos[2 * k + 1]));
            e.Closed = c.nCount > 2 && e.First.DistanceTo(e.Last) <= 1e-9;
            return e;
        }).ToList();
        var result = new List<tXT_CADTranslateDll_Curve>();
        foreach (var area in DXFWork.BuildAreas(ents, dist, DXFWork.StartingPositin.LeftLow))
        {
            DXFWork.DXFPoint tail = null;
            foreach (var e in area.Entities)
            {
                if (tail != null) e.points[0] = new DXFWork.DXFPoint(tail.X, tail.Y);
                result.Add(new tXT_CADTranslateDll_Curve
                {
                    nCount = e.points.Count, iPen = src[int.Parse(e.Layer)].iPen, Joined = tail != null,
                    pgfPos = e.points.SelectMany(p => new[] { p.X, p.Y }).ToArray()
                });
                tail = e.Last;
            }
        }
        return tXT_CADTranslateDll_Drawing.Of(result);
    }

    /// <summary>Splits a combed drawing into its continuous contours (one drawing per chain).</summary>
    public static tXT_CADTranslateDll_Drawing[] ExtractContinueDrawings(tXT_CADTranslateDll_Drawing drawing)
    {
        var parts = new List<List<tXT_CADTranslateDll_Curve>>();
        foreach (var c in drawing.pgCurve)
        {
            if (!c.Joined || parts.Count == 0) parts.Add(new List<tXT_CADTranslateDll_Curve>());
            parts[parts.Count - 1].Add(c.Copy());
        }
        return parts.Select(tXT_CADTranslateDll_Drawing.Of).ToArray();
    }

    /// <summary>The curve with its points in reverse order when dir is 1, else a copy as it is.</summary>
    public static tXT_CADTranslateDll_Curve ChangeDir(tXT_CADTranslateDll_Curve curve, int dir)
    {
        var c = curve.Copy();
        if (dir == 1)
            for (int k = 0; k < c.nCount; k++) { c.pgfPos[2 * k] = curve.pgfPos[2 * (c.nCount - 1 - k)]; c.pgfPos[2 * k + 1] = curve.pgfPos[2 * (c.nCount - 1 - k) + 1]; }
        return c;
    }
}
