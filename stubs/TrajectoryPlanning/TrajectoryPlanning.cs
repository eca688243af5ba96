// Stand-in for the trajectory planner library (Garretor.Motion.TrajectoryPlannings.TrajectoryPlanning)
// that the Dispensing path commands call. Written from its callers; it does the work they read back:
// it builds the path through the key points (line, arc through three points, arc or spiral about a
// centre, smooth curve through all points), samples it every `deta` mm, gives each point a speed
// from a start/run/end profile limited by Acc/Dec, turns the rotary axis with the path tangent for
// the four-axis machine types, and reports at which point each output control point fires.
// Kinematics are the identity (pose = axis position less the tool offset); there is no calibration.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Garretor.Motion.TrajectoryPlannings
{
    /// <summary>Points of a calibration / interpolation queue.</summary>
    public class PositionArray
    {
        public List<TrajectoryPlanning.XYZABC> Points = new List<TrajectoryPlanning.XYZABC>();
    }

    public class TrajectoryPlanning
    {
        public enum ErrorCode { Success = 0, Fail = -1, ParamError = -2, NoPoints = -3 }

        public enum MachineType
        {
            XYZ = 0, ThreeAxis = 0, XY_AND_R = 0,
            XYZC = 1, XYZCE = 1, 四轴 = 1, XYCZCRotate = 1, XY_ROTATION = 1,
            XYZCA = 2, 五轴 = 2, SixAxis = 2, XYCZCARotate = 2,
        }

        /// <summary>Axis the rotary axis is linked with (kept for the caller; every 4-axis type follows the tangent).</summary>
        public enum Axis { C = 0, A = 1, Axis_C = 2, Axis_Y = 3, X_Y_Z = 4, X_Y_Z_C = 5, Y = 6, Z = 7, Needle = 8, Platform = 9 }

        /// <summary>Curve_Circle: line (2 points), arc through 3 points, else polyline. NURBS: arc through 3 points, else smooth.
        /// 2 + DJ ArcType: arc about the centre, spiral (Evolvent), closed spiral (EvolventClose). Spline/SSC: smooth curve.</summary>
        public enum PathIntplCurveType { Curve_Circle = 0, NURBS = 1, CenterArc = 2, Evolvent = 3, EvolventClose = 4, Spline = 5, SSC = 6 }

        /// <summary>ConnectPath: switch Value mm after the start; RemainPath: Value mm before the end;
        /// Output_Chang: PulseNum pulses from Value on, each OnValue mm on and OffValue mm off.</summary>
        public enum ControlMode { ConnectPath = 0, Output_Chang = 1, RemainPath = 2 }

        public struct XYZABC
        {
            public double X, Y, Z, A, B, C, E;
            public XYZABC(double x, double y, double z, double a, double b, double c, double e)
            { X = x; Y = y; Z = z; A = a; B = b; C = c; E = e; }
        }

        public class VelParam { public double Acc, Dec, startVel, runningVel, endVel; }

        public class ControlPoint
        {
            public ControlMode Mode; public double Value; public int PulseNum; public double OnValue, OffValue;
            public ControlPoint(ControlMode mode, double value, int pulseNum, double onValue, double offValue)
            { Mode = mode; Value = value; PulseNum = pulseNum; OnValue = onValue; OffValue = offValue; }
        }

        public class Center { public double X, Y; }

        public class InputParam
        {
            public List<XYZABC> keyPoints = new List<XYZABC>();
            public VelParam velParam = new VelParam();
            public double deta_deg = 0.02;
            public double deta = 0.1;
            public XYZABC baseValue;
            public PathIntplCurveType curveType;
            public double[] ToolLengthAndStartAngle;
            public Axis RotateAxisConnectWith;
            public List<ControlPoint> controlPointsInput = new List<ControlPoint>();
            public Center center = new Center();
            /// <summary>0 clockwise, otherwise counter-clockwise, seen in the key points' frame.</summary>
            public int rotationDirection;
            public int numOfTurns;
        }

        public class MotionData { public double X, Y, Z, A, B, C, velocityOf_5Axis; }

        public class OutputParam
        {
            public List<MotionData> motionData = new List<MotionData>();
            internal List<List<int>> controlOut = new List<List<int>>();
            /// <summary>motionData index at which switch `n` of control point `l` fires, -1 if it never does.</summary>
            public int GetControlPointOutput(int l, int n)
                => l >= 0 && l < controlOut.Count && n >= 0 && n < controlOut[l].Count ? controlOut[l][n] : -1;
        }

        static readonly Dictionary<int, double[]> toolOffset = new Dictionary<int, double[]>();
        static readonly Dictionary<int, double[,]> limits = new Dictionary<int, double[,]>();

        public static int Tool_PhyAxis_Offset(int ch, double[] offset)
        {
            if (offset == null || offset.Length < 3) return 0;
            lock (toolOffset) toolOffset[ch] = (double[])offset.Clone();
            return 1;
        }

        static double[] Tool(int ch) { lock (toolOffset) return toolOffset.TryGetValue(ch, out var t) ? t : new double[3]; }

        public static bool Set_Axis_Limit(int ch, int axis, double max, double min)
        {
            if (axis < 0 || axis > 5 || max < min) return false;
            lock (limits)
            {
                if (!limits.TryGetValue(ch, out var l)) limits[ch] = l = new double[6, 2];
                l[axis, 0] = min; l[axis, 1] = max;
            }
            return true;
        }

        /// <summary>Reads the calibration points (lines "x y z a b c") of `path` into arr[0]; returns the
        /// machine precision, or -1 when the file exists but cannot be read. No file means no correction.</summary>
        public static double SetStructDataAfterCameraChanged(int ch, string path, PositionArray[] arr)
        {
            try
            {
                if (path == null || !File.Exists(path)) return 0.01;
                var pts = new List<XYZABC>();
                foreach (var line in File.ReadAllLines(path))
                {
                    var v = line.Split(new[] { ' ', '\t', ',' }, StringSplitOptions.RemoveEmptyEntries).Select(double.Parse).ToArray();
                    if (v.Length >= 6) pts.Add(new XYZABC(v[0], v[1], v[2], v[3], v[4], v[5], 0));
                }
                if (arr != null && arr.Length > 0 && arr[0] != null) { arr[0].Points.Clear(); arr[0].Points.AddRange(pts); }
                return 0.01;
            }
            catch { return -1; }
        }

        /// <summary>Axis position to pose (tool point and angles).</summary>
        public static int Axis5ToPosAngDot(int ch, XYZABC axis, ref XYZABC pose)
        {
            var t = Tool(ch);
            pose = new XYZABC(axis.X + t[0], axis.Y + t[1], axis.Z + t[2], axis.A, axis.B, axis.C, axis.E);
            return 0;
        }

        /// <summary>Pose to axis position; `init` is the reference solution (unused by the identity kinematics).</summary>
        public static int PosAngToAxis5Dot(int ch, XYZABC pose, ref XYZABC axis, XYZABC init)
        {
            var t = Tool(ch);
            axis = new XYZABC(pose.X - t[0], pose.Y - t[1], pose.Z - t[2], pose.A, pose.B, pose.C, pose.E);
            return 0;
        }

        /// <summary>The pose with its Z axis brought to height z.</summary>
        public static XYZABC AxisZ_ArriveTo(int ch, XYZABC pose, double z) { pose.Z = z; return pose; }

        /// <summary>The pose moved back along the tool by len.</summary>
        public static XYZABC AxisZ_Raise(int ch, XYZABC pose, double len) { pose.Z += len; return pose; }

        // ---------------------------------------------------------------- planning
        struct V3 { public double X, Y, Z; public V3(double x, double y, double z) { X = x; Y = y; Z = z; }
            public static V3 operator +(V3 a, V3 b) => new V3(a.X + b.X, a.Y + b.Y, a.Z + b.Z);
            public static V3 operator -(V3 a, V3 b) => new V3(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
            public static V3 operator *(double k, V3 a) => new V3(k * a.X, k * a.Y, k * a.Z);
            public double Len => Math.Sqrt(X * X + Y * Y + Z * Z);
            public static double Dot(V3 a, V3 b) => a.X * b.X + a.Y * b.Y + a.Z * b.Z;
            public static V3 Cross(V3 a, V3 b) => new V3(a.Y * b.Z - a.Z * b.Y, a.Z * b.X - a.X * b.Z, a.X * b.Y - a.Y * b.X); }

        static V3 P(XYZABC k) => new V3(k.X, k.Y, k.Z);

        /// <summary>Dense polyline of the geometric path; `w` gives, per dense point, the key-point parameter (for A/B/C).</summary>
        static List<V3> Geometry(InputParam p, out List<double> wOut)
        {
            var k = p.keyPoints; var pts = new List<V3>(); var w = new List<double>(); wOut = w;
            var ct = p.curveType;
            void Add(V3 v, double t) { pts.Add(v); w.Add(t); }
            if (ct == PathIntplCurveType.CenterArc || ct == PathIntplCurveType.Evolvent || ct == PathIntplCurveType.EvolventClose)
            {
                V3 s = P(k[0]), e = P(k[k.Count - 1]);
                double cx = p.center.X, cy = p.center.Y;
                double r0 = Math.Sqrt((s.X - cx) * (s.X - cx) + (s.Y - cy) * (s.Y - cy));
                double r1 = Math.Sqrt((e.X - cx) * (e.X - cx) + (e.Y - cy) * (e.Y - cy));
                double a0 = Math.Atan2(s.Y - cy, s.X - cx), a1 = Math.Atan2(e.Y - cy, e.X - cx);
                double sweep = a1 - a0; bool ccw = p.rotationDirection != 0;
                if (ccw) { while (sweep <= 1e-9) sweep += 2 * Math.PI; } else { while (sweep >= -1e-9) sweep -= 2 * Math.PI; }
                sweep += (ccw ? 1 : -1) * 2 * Math.PI * Math.Max(0, p.numOfTurns);
                int n = Math.Max(16, (int)(Math.Abs(sweep) * Math.Max(r0, r1) / Math.Max(p.deta, 1e-3) * 4) + 1);
                n = Math.Min(n, 400000);
                for (int i = 0; i <= n; i++)
                {
                    double t = (double)i / n, a = a0 + sweep * t, r = r0 + (r1 - r0) * t;
                    if (ct == PathIntplCurveType.EvolventClose) r = r0 + (r1 - r0) * Math.Min(1, 2 * t);
                    if (ct == PathIntplCurveType.CenterArc && i == n) { Add(e, 1); break; }
                    Add(new V3(cx + r * Math.Cos(a), cy + r * Math.Sin(a), s.Z + (e.Z - s.Z) * t), t);
                }
                if (ct == PathIntplCurveType.EvolventClose) { Add(e, 1); }
                return pts;
            }
            bool three = k.Count == 3 && (ct == PathIntplCurveType.Curve_Circle || ct == PathIntplCurveType.NURBS);
            if (three && ArcThrough(P(k[0]), P(k[1]), P(k[2]), pts, w, p.deta)) return pts;
            bool smooth = (ct == PathIntplCurveType.Spline || ct == PathIntplCurveType.SSC || ct == PathIntplCurveType.NURBS) && k.Count > 2;
            for (int i = 0; i + 1 < k.Count; i++)
            {
                V3 a = P(k[i]), b = P(k[i + 1]);
                double segLen = (b - a).Len;
                int n = smooth ? Math.Max(8, (int)(segLen / Math.Max(p.deta, 1e-3) * 4) + 1) : 1;
                V3 pa = P(k[Math.Max(i - 1, 0)]), pb = P(k[Math.Min(i + 2, k.Count - 1)]);
                for (int j = (i == 0 ? 0 : 1); j <= n; j++)
                {
                    double t = (double)j / n;
                    V3 v = smooth ? CatmullRom(pa, a, b, pb, t) : a + t * (b - a);
                    Add(v, i + t);
                }
            }
            return pts;
        }

        static V3 CatmullRom(V3 p0, V3 p1, V3 p2, V3 p3, double t)
        {
            double t2 = t * t, t3 = t2 * t;
            return 0.5 * (new V3(
                2 * p1.X + (-p0.X + p2.X) * t + (2 * p0.X - 5 * p1.X + 4 * p2.X - p3.X) * t2 + (-p0.X + 3 * p1.X - 3 * p2.X + p3.X) * t3,
                2 * p1.Y + (-p0.Y + p2.Y) * t + (2 * p0.Y - 5 * p1.Y + 4 * p2.Y - p3.Y) * t2 + (-p0.Y + 3 * p1.Y - 3 * p2.Y + p3.Y) * t3,
                2 * p1.Z + (-p0.Z + p2.Z) * t + (2 * p0.Z - 5 * p1.Z + 4 * p2.Z - p3.Z) * t2 + (-p0.Z + 3 * p1.Z - 3 * p2.Z + p3.Z) * t3));
        }

        /// <summary>Circular arc from a through b to c (any plane); false when the points are collinear.</summary>
        static bool ArcThrough(V3 a, V3 b, V3 c, List<V3> pts, List<double> w, double deta)
        {
            V3 ab = b - a, ac = c - a, n = V3.Cross(ab, ac);
            double n2 = V3.Dot(n, n);
            if (n2 < 1e-12) return false;
            V3 centre = a + (1 / (2 * n2)) * (V3.Dot(ac, ac) * V3.Cross(n, ab) + V3.Dot(ab, ab) * V3.Cross(ac, n));
            V3 u = a - centre; double r = u.Len;
            V3 nn = (1 / Math.Sqrt(n2)) * n, v = V3.Cross(nn, (1 / r) * u);
            double Ang(V3 q) { var d = q - centre; return Math.Atan2(V3.Dot(d, v), V3.Dot(d, (1 / r) * u)); }
            double ab_ = Ang(b), ac_ = Ang(c);
            if (ab_ < 0) ab_ += 2 * Math.PI; if (ac_ < 0) ac_ += 2 * Math.PI;
            if (ab_ > ac_) return false;
            int m = Math.Max(16, (int)(ac_ * r / Math.Max(deta, 1e-3) * 4) + 1);
            for (int i = 0; i <= m; i++)
            {
                double t = (double)i / m, ang = ac_ * t;
                pts.Add(i == m ? c : centre + (r * Math.Cos(ang)) * ((1 / r) * u) + (r * Math.Sin(ang)) * v);
                w.Add(ang <= ab_ ? (ab_ > 0 ? ang / ab_ : 0) : 1 + (ang - ab_) / (ac_ - ab_));
            }
            return true;
        }

        static double Lerp(List<XYZABC> k, double t, Func<XYZABC, double> f)
        {
            int i = Math.Max(0, Math.Min(k.Count - 2, (int)Math.Floor(t)));
            double u = Math.Max(0, Math.Min(1, t - i));
            return k.Count == 1 ? f(k[0]) : f(k[i]) + (f(k[i + 1]) - f(k[i])) * u;
        }

        public static ErrorCode RobotTrajectoryPlanningFunc(int ch, InputParam input, OutputParam output, MachineType type)
        {
            if (input == null || output == null) return ErrorCode.ParamError;
            output.motionData.Clear(); output.controlOut.Clear();
            var k = input.keyPoints;
            if (k.Count < 2) return ErrorCode.NoPoints;
            if (input.curveType >= PathIntplCurveType.CenterArc && input.curveType <= PathIntplCurveType.EvolventClose) k = new List<XYZABC> { k[0], k[k.Count - 1] };
            var dense = Geometry(input, out var w);
            // cumulative length
            var cum = new double[dense.Count];
            for (int i = 1; i < dense.Count; i++) cum[i] = cum[i - 1] + (dense[i] - dense[i - 1]).Len;
            double L = cum[dense.Count - 1];
            double deta = Math.Max(input.deta, 1e-3);
            var vp = input.velParam;
            double run = vp.runningVel > 0 ? vp.runningVel : 1;
            double Vel(double s)
            {
                double v = run;
                if (vp.Acc > 0) v = Math.Min(v, Math.Sqrt(Math.Max(0, vp.startVel) * vp.startVel + 2 * vp.Acc * s));
                double dec = vp.Dec > 0 ? vp.Dec : vp.Acc;
                if (dec > 0) v = Math.Min(v, Math.Sqrt(Math.Max(0, vp.endVel) * vp.endVel + 2 * dec * Math.Max(0, L - s)));
                return Math.Max(v, run * 0.01);
            }
            var toolAng = input.ToolLengthAndStartAngle != null && input.ToolLengthAndStartAngle.Length > 1 ? input.ToolLengthAndStartAngle[1] : k[0].C;
            double? head0 = null; double lastHead = 0, turn = 0;
            int seg = 0;
            var samples = new List<double>();
            if (L > 1e-9)
            {
                int n = Math.Max(1, (int)Math.Ceiling(L / deta - 1e-9));
                for (int i = 1; i <= n; i++) samples.Add(Math.Min(L, L * i / n));
            }
            foreach (var s in samples)
            {
                while (seg < dense.Count - 2 && cum[seg + 1] < s) seg++;
                double sl = cum[seg + 1] - cum[seg], u = sl > 0 ? (s - cum[seg]) / sl : 1;
                var pt = dense[seg] + u * (dense[seg + 1] - dense[seg]);
                double t = w[seg] + (w[seg + 1] - w[seg]) * u;
                var md = new MotionData { X = pt.X, Y = pt.Y, Z = pt.Z, A = Lerp(k, t, q => q.A), B = Lerp(k, t, q => q.B), C = Lerp(k, t, q => q.C), velocityOf_5Axis = Vel(s) };
                if (type == MachineType.XYZC)
                {
                    var d = dense[seg + 1] - dense[seg];
                    if (Math.Abs(d.X) + Math.Abs(d.Y) > 1e-12)
                    {
                        double h = Math.Atan2(d.Y, d.X) * 180 / Math.PI;
                        if (head0 == null) { head0 = h; lastHead = h; }
                        double dh = h - lastHead; while (dh > 180) dh -= 360; while (dh < -180) dh += 360;
                        turn += dh; lastHead = h;
                    }
                    md.C = toolAng + turn;
                }
                else if (type == MachineType.XYZCA)
                {
                    var a = new XYZABC(); PosAngToAxis5Dot(ch, new XYZABC(md.X, md.Y, md.Z, md.A, md.B, md.C, 0), ref a, input.baseValue);
                    md.X = a.X; md.Y = a.Y; md.Z = a.Z;
                }
                output.motionData.Add(md);
            }
            // control points
            foreach (var cp in input.controlPointsInput)
            {
                var at = new List<double>();
                switch (cp.Mode)
                {
                    case ControlMode.RemainPath: at.Add(L - cp.Value); break;
                    case ControlMode.Output_Chang:
                        for (int i = 0; i < Math.Max(cp.PulseNum, 1); i++)
                        { double b = cp.Value + i * (cp.OnValue + cp.OffValue); at.Add(b); at.Add(b + cp.OnValue); }
                        break;
                    default: at.Add(cp.Value); break;
                }
                output.controlOut.Add(at.Select(d => d > L + 1e-9 ? -1 : Math.Max(0, samples.FindIndex(s => s >= d - 1e-9))).ToList());
            }
            return ErrorCode.Success;
        }
    }
}
