// Stand-in for the WMX3 runtime's engine: an in-memory EtherCAT master simulated in 1 ms cycles. Time is the
// wall clock; every API call first runs the cycles that have elapsed since the last call. Axes follow their
// commands with trapezoidal velocity profiles, stop at hardware and soft limits, home against simulated
// switches; look-ahead channels run their buffered segments and switch output bits on the way.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using WMX3ApiCLR.EcApiCLR;

namespace WMX3ApiCLR.Simulation
{
    /// <summary>Start-up and test hooks of the simulated runtime (what the hardware would provide).</summary>
    public static class Simulator
    {
        /// <summary>
        /// The version is a fixed value in this stub, so the package check in AppIntegration always
        /// compares two constants, unlike an installed runtime, which reports the version actually
        /// present.
        /// </summary>
        public const string RuntimeVersion = "3.0.0.0";
        public static bool IsRunning { get { lock (Engine.Lock) return Engine.Started; } }

        /// <summary>
        /// Starts the engine with one servo slave per axis (axes 0..axisCount-1) followed by ioSlaveCount
        /// 32-in/32-out IO slaves (4 input and 4 output bytes each, from byte 0 on). Does nothing when running.
        /// </summary>
        public static void Start(int axisCount = 8, int ioSlaveCount = 2)
        {
            lock (Engine.Lock)
            {
                if (Engine.Started) return;
                Engine.Reset();
                for (int i = 0; i < axisCount && i < Engine.MaxAxes; i++)
                {
                    Engine.Slaves.Add(new EcSlaveInfo { Id = i, VendorId = 1647, ProductCode = 0xA00001, InputAddr = 1000 + 16 * i, OutputAddr = 1000 + 16 * i, InputSize = 16, OutputSize = 16, AxisInfo = new[] { new EcAxisInfo { Axis = i } } });
                    Engine.Axes[i].Present = true;
                }
                for (int j = 0; j < ioSlaveCount; j++)
                    Engine.Slaves.Add(new EcSlaveInfo { Id = Engine.Slaves.Count, VendorId = 0x100, ProductCode = 0x2047, InputAddr = 4 * j, OutputAddr = 4 * j, InputSize = 4, OutputSize = 4 });
                Engine.Started = true;
                Engine.Communicating = true;
            }
        }

        public static void Shutdown() { lock (Engine.Lock) { Engine.Reset(); } }

        public static void SetInput(int byteAddress, int bit, bool on) { lock (Engine.Lock) { Engine.Advance(); Engine.SetBit(Engine.In, byteAddress, bit, on); } }
        public static bool GetOutput(int byteAddress, int bit) { lock (Engine.Lock) { Engine.Advance(); Engine.GetBit(Engine.Out, byteAddress, bit, out var v); return v != 0; } }

        /// <summary>Raises (code &lt;&gt; 0) a drive alarm: the servo drops and motion stops.</summary>
        public static void SetAmpAlarm(int axis, int code) { lock (Engine.Lock) { Engine.Advance(); Engine.WithAxis(axis, a => { if (code != 0) Engine.Kill(a); a.Alarm = code; if (code != 0) a.Servo = false; }); } }

        /// <summary>Machine positions of the negative limit switch, the home switch and the positive limit switch.</summary>
        public static void SetSwitchPositions(int axis, double negativeLS, double homeSwitch, double positiveLS)
        {
            lock (Engine.Lock) { Engine.WithAxis(axis, a => { a.NegLS = negativeLS; a.HomeSw = homeSwitch; a.PosLS = positiveLS; }); }
        }

        public static double GetPosition(int axis) { lock (Engine.Lock) { Engine.Advance(); return Engine.Axes[axis].Pos; } }
        public static void SetSdo(int slaveId, int index, int subIndex, int value) { lock (Engine.Lock) Engine.Sdo[(slaveId, index, subIndex)] = value; }
    }

    internal class SimAxis
    {
        public int Index;
        public bool Present, Servo, HomeDone;
        public int Alarm;
        public double Pos, PrevPos, Vel, Target, Offset = -2;
        public double NegLS = -10, HomeSw = 0, PosLS = 1010, ZPitch = 1;
        public Config.HomeParam Home = new Config.HomeParam();
        public Config.LimitParam Limit = new Config.LimitParam();
        public Move Move;
        public double Machine => Pos - Offset;
    }

    internal static class Engine
    {
        public const int MaxAxes = 128;
        public const double Dt = 0.001;
        public static readonly object Lock = new object();
        public static bool Started, Communicating, EStop;
        public static EStopLevel EStopLevel;
        public static SimAxis[] Axes = new SimAxis[MaxAxes];
        public static byte[] In = new byte[8192], Out = new byte[8192];
        public static List<EcSlaveInfo> Slaves = new List<EcSlaveInfo>();
        public static Dictionary<(int, int, int), int> Sdo = new Dictionary<(int, int, int), int>();
        public static Dictionary<int, PathChannel> Channels = new Dictionary<int, PathChannel>();
        public static List<Move> Moves = new List<Move>();
        static readonly Stopwatch clock = new Stopwatch();
        static long cycle;

        static Engine() { Reset(); }

        public static void Reset()
        {
            Started = Communicating = EStop = false;
            for (int i = 0; i < MaxAxes; i++) Axes[i] = new SimAxis { Index = i };
            Array.Clear(In, 0, In.Length); Array.Clear(Out, 0, Out.Length);
            Slaves.Clear(); Sdo.Clear(); Channels.Clear(); Moves.Clear();
            cycle = 0; clock.Restart();
        }

        public static ModuleVersion Version(string file)
        {
            var v = new Version(Simulator.RuntimeVersion);
            return new ModuleVersion { FileName = file, MajorVersion = v.Major, MinorVersion = v.Minor, RevisionVersion = v.Build, FixVersion = v.Revision };
        }

        public static int Call(WMX3Api api, Func<int> f)
        {
            lock (Lock)
            {
                if (api == null || !api.Created) return ErrorCode.DeviceNotCreated;
                if (!Started) return ErrorCode.EngineNotRunning;
                Advance();
                return f();
            }
        }

        /// <summary>Runs the cycles that are due.</summary>
        public static void Advance()
        {
            if (!Started) return;
            long due = (long)(clock.Elapsed.TotalSeconds / Dt);
            while (cycle < due)
            {
                if (Moves.Count == 0)
                {
                    // Nothing moves: the cycles that are due change nothing but the speeds (all 0).
                    foreach (var a in Axes) { a.Vel = 0; a.PrevPos = a.Pos; }
                    cycle = due;
                    break;
                }
                Step(); cycle++;
            }
        }

        static void Step()
        {
            foreach (var a in Axes) if (a.Present) a.PrevPos = a.Pos;
            foreach (var m in Moves.ToArray())
            {
                if (!Moves.Contains(m)) continue;
                bool done = m.Step(Dt);
                if (m.Kind != OperationState.Home && LimitHit(m)) { Kill(m); continue; }
                if (done) { Release(m); m.Finished(); }
            }
            foreach (var a in Axes) if (a.Present) a.Vel = (a.Pos - a.PrevPos) / Dt;
        }

        /// <summary>Clamps an axis of m that ran onto a limit switch or soft limit; true when one did.</summary>
        static bool LimitHit(Move m)
        {
            bool hit = false;
            foreach (var a in m.Axes)
            {
                double d = a.Pos - a.PrevPos;
                if (d > 0)
                {
                    double lim = a.PosLS + a.Offset;
                    if (a.Limit.SoftLimitEnable) lim = Math.Min(lim, a.Limit.SoftLimitPositivePos);
                    if (a.Pos > lim) { a.Pos = Math.Max(lim, a.PrevPos); hit = true; }
                }
                else if (d < 0)
                {
                    double lim = a.NegLS + a.Offset;
                    if (a.Limit.SoftLimitEnable) lim = Math.Max(lim, a.Limit.SoftLimitNegativePos);
                    if (a.Pos < lim) { a.Pos = Math.Min(lim, a.PrevPos); hit = true; }
                }
            }
            return hit;
        }

        static void Release(Move m)
        {
            Moves.Remove(m);
            foreach (var a in m.Axes) if (a.Move == m) a.Move = null;
        }

        /// <summary>Ends m at once (override, limit, servo off, alarm, E-stop).</summary>
        public static void Kill(Move m) { if (m == null) return; Release(m); m.Aborted(); }
        public static void Kill(SimAxis a) => Kill(a.Move);

        static void Begin(Move m)
        {
            foreach (var a in m.Axes) Kill(a.Move);
            foreach (var a in m.Axes) a.Move = m;
            Moves.Add(m);
        }

        public static EcSlaveInfo Slave(int id) => Slaves.FirstOrDefault(s => s.Id == id);

        public static int WithAxis(int axis, Action<SimAxis> f)
        {
            if (axis < 0 || axis >= MaxAxes || !Axes[axis].Present) return ErrorCode.InvalidAxis;
            f(Axes[axis]);
            return 0;
        }

        /// <summary>Checks that every axis may take a motion command.</summary>
        static int Ready(IEnumerable<int> axes, out SimAxis[] result)
        {
            result = null;
            var list = new List<SimAxis>();
            foreach (int i in axes)
            {
                if (i < 0 || i >= MaxAxes || !Axes[i].Present) return ErrorCode.InvalidAxis;
                if (EStop) return ErrorCode.EmergencyStop;
                if (Axes[i].Alarm != 0) return ErrorCode.AxisAlarm;
                if (!Axes[i].Servo) return ErrorCode.ServoOff;
                if (list.Contains(Axes[i])) return ErrorCode.InvalidArgument;
                list.Add(Axes[i]);
            }
            if (list.Count == 0) return ErrorCode.InvalidArgument;
            result = list.ToArray();
            return 0;
        }

        static double Dec(Profile p) => p.Dec > 0 ? p.Dec : p.Acc;

        public static int StartLinear(int[] axes, double[] targets, bool relative, Profile p, OperationState kind)
        {
            int r = Ready(axes, out var ax);
            if (r != 0) return r;
            if (!(p.Velocity > 0)) return ErrorCode.InvalidArgument;
            var start = ax.Select(a => a.Pos).ToArray();
            var end = ax.Select((a, i) => relative ? a.Pos + targets[i] : targets[i]).ToArray();
            Begin(PathMove.Line(ax, start, end, p.Velocity, p.Acc, Dec(p), kind));
            return 0;
        }

        public static int StartJog(int axis, Profile p)
        {
            int r = Ready(new[] { axis }, out var ax);
            if (r != 0) return r;
            if (p.Velocity == 0) return ErrorCode.InvalidArgument;
            Begin(new JogMove(ax[0], p.Velocity, p.Acc, Dec(p)));
            return 0;
        }

        public static int StartCenterArc(Motion.CenterAndEndCircularIntplCommand c, bool relative)
        {
            int r = Ready(c.Axis, out var ax);
            if (r != 0) return r;
            if (!(c.Profile.Velocity > 0)) return ErrorCode.InvalidArgument;
            double x0 = ax[0].Pos, y0 = ax[1].Pos;
            double cx = c.CenterPos[0] + (relative ? x0 : 0), cy = c.CenterPos[1] + (relative ? y0 : 0);
            double ex = c.EndPos[0] + (relative ? x0 : 0), ey = c.EndPos[1] + (relative ? y0 : 0);
            double rad = Math.Sqrt((x0 - cx) * (x0 - cx) + (y0 - cy) * (y0 - cy));
            double t0 = Math.Atan2(y0 - cy, x0 - cx), t1 = Math.Atan2(ey - cy, ex - cx);
            double sweep = c.Clockwise != 0 ? -Mod2Pi(t0 - t1) : Mod2Pi(t1 - t0);
            double len = rad * Math.Abs(sweep);
            var end = new[] { ex, ey };
            Begin(new PathMove(ax, s => s >= len ? end : new[] { cx + rad * Math.Cos(t0 + Math.Sign(sweep) * s / rad), cy + rad * Math.Sin(t0 + Math.Sign(sweep) * s / rad) }, len, c.Profile.Velocity, c.Profile.Acc, Dec(c.Profile), OperationState.Intpl));
            return 0;
        }

        /// <summary>Sweep in (0, 2π]: an end equal to the start gives a full circle.</summary>
        static double Mod2Pi(double a) { a %= 2 * Math.PI; if (a <= 1e-12) a += 2 * Math.PI; return a; }

        public static int StartThroughArc(int[] axes, double[] through, double[] endPos, bool relative, Profile p)
        {
            int r = Ready(axes, out var ax);
            if (r != 0) return r;
            if (!(p.Velocity > 0)) return ErrorCode.InvalidArgument;
            var start = ax.Select(a => a.Pos).ToArray();
            var b = ax.Select((a, i) => through[i] + (relative ? a.Pos : 0)).ToArray();
            var e = ax.Select((a, i) => endPos[i] + (relative ? a.Pos : 0)).ToArray();
            Begin(PathMove.Arc(ax, start, b, e, p.Velocity, p.Acc, Dec(p), OperationState.Intpl));
            return 0;
        }

        public static int StartHelix(Motion.HelicalIntplCommand c, bool relative)
        {
            int r = Ready(new[] { c.Axis[0], c.Axis[1], c.ZAxis }, out var ax);
            if (r != 0) return r;
            if (!(c.Profile.Velocity > 0)) return ErrorCode.InvalidArgument;
            double x0 = ax[0].Pos, y0 = ax[1].Pos, z0 = ax[2].Pos;
            double cx = c.CenterPos[0] + (relative ? x0 : 0), cy = c.CenterPos[1] + (relative ? y0 : 0);
            double z1 = c.ZEndPos + (relative ? z0 : 0);
            double rad = Math.Sqrt((x0 - cx) * (x0 - cx) + (y0 - cy) * (y0 - cy));
            double t0 = Math.Atan2(y0 - cy, x0 - cx), sweep = c.ArcLengthDegree * Math.PI / 180 * (c.Clockwise != 0 ? -1 : 1);
            double len = Math.Sqrt(Math.Pow(rad * sweep, 2) + Math.Pow(z1 - z0, 2));
            Begin(new PathMove(ax, s =>
            {
                double k = len > 0 ? Math.Min(1, s / len) : 1;
                return new[] { cx + rad * Math.Cos(t0 + sweep * k), cy + rad * Math.Sin(t0 + sweep * k), z0 + (z1 - z0) * k };
            }, len, c.Profile.Velocity, c.Profile.Acc, Dec(c.Profile), OperationState.Intpl));
            return 0;
        }

        public static int StopAxis(int axis, bool quick) => WithAxis(axis, a =>
        {
            if (a.Move == null) return;
            if (quick) Kill(a.Move); else a.Move.RequestStop();
        });

        public static int StartHome(int axis)
        {
            int r = Ready(new[] { axis }, out var ax);
            if (r != 0) return r;
            var a = ax[0];
            var h = a.Home;
            bool pos = h.HomeDirection == Config.HomeDirection.Positive;
            double? target;
            switch (h.HomeType)
            {
                case Config.HomeType.CurrentPos: target = null; break;
                case Config.HomeType.LS:
                case Config.HomeType.LSZPulse: target = pos ? a.PosLS : a.NegLS; break;
                case Config.HomeType.ZPulse:
                    target = pos ? Math.Ceiling(a.Machine / a.ZPitch + 1e-9) * a.ZPitch : Math.Floor(a.Machine / a.ZPitch - 1e-9) * a.ZPitch; break;
                default: target = a.HomeSw; break;
            }
            a.HomeDone = false;
            Begin(new HomeMove(a, target, h.HomingVelocityFast, h.HomingVelocityFastAcc, h.HomeShiftDistance, h.HomeShiftVelocity, h.HomeShiftAcc, h.HomePosition));
            return 0;
        }

        public static int StartDriveHome(int axis, bool positive, double velocity, double acc)
        {
            int r = Ready(new[] { axis }, out var ax);
            if (r != 0) return r;
            var a = ax[0];
            a.HomeDone = false;
            Begin(new HomeMove(a, positive ? a.PosLS : a.NegLS, velocity, acc, 0, velocity, acc, 0));
            return 0;
        }

        public static int SetHomeDone(int axis, bool done) => WithAxis(axis, a => a.HomeDone = done);

        public static int SetServo(int axis, bool on) => WithAxis(axis, a =>
        {
            if (on && a.Alarm != 0) return;
            if (!on) Kill(a.Move);
            a.Servo = on;
        });

        public static int SetEStop(bool on, EStopLevel level)
        {
            EStop = on; EStopLevel = level;
            if (on) foreach (var m in Moves.ToArray()) Kill(m);
            return 0;
        }

        public static int SetCommunicating(bool on)
        {
            Communicating = on;
            if (!on) foreach (var m in Moves.ToArray()) Kill(m);
            return 0;
        }

        public static int FillStatus(CoreMotionStatus s)
        {
            s.EngineState = Communicating ? EngineState.Communicating : EngineState.Running;
            s.EmergencyStop = EStop;
            s.EmergencyStopLevel = EStopLevel;
            // The interrupt count and the 1 ms cycle time are fixed in this stub; a real engine
            // reports the interrupts and cycle time it was configured with.
            s.NumOfInterrupts = 1;
            s.CycleTimeMilliseconds[0] = Dt * 1000;
            s.CycleCounter[0] = cycle;
            for (int i = 0; i < MaxAxes; i++)
            {
                var a = Axes[i];
                var t = s.AxesStatus[i];
                t.ServoOn = a.Servo; t.AmpAlarm = a.Alarm != 0; t.AmpAlarmCode = a.Alarm; t.HomeDone = a.HomeDone;
                t.OpState = a.Move?.Kind ?? OperationState.Idle;
                t.CommandReady = a.Present && a.Servo && a.Alarm == 0 && !EStop && t.OpState != OperationState.Home;
                // Command, actual and encoder positions are one simulated value in this stub, so
                // there is never a following error; on real servo drives the actual position
                // trails the command while moving, and the encoder count is in raw counts rather
                // than user units.
                t.PosCmd = t.ActualPos = t.EncoderCount = a.Pos;
                // Target reads back as the current position while idle or jogging, because only
                // path and home moves set SimAxis.Target.
                t.TargetPos = a.Move == null || a.Move.Kind == OperationState.Jog ? a.Pos : a.Target;
                t.VelocityCmd = t.ActualVelocity = a.Vel;
                // In-position and motion-complete both just mean that no move owns the axis; the
                // stub applies no settling window.
                t.InPos = t.MotionComplete = a.Move == null;
                t.PositiveLS = a.Present && a.Machine >= a.PosLS - 1e-9;
                t.NegativeLS = a.Present && a.Machine <= a.NegLS + 1e-9;
                t.HomeSwitch = a.Present && Math.Abs(a.Machine - a.HomeSw) < 0.5;
                t.PositiveSoftLimit = a.Limit.SoftLimitEnable && a.Pos >= a.Limit.SoftLimitPositivePos - 1e-9;
                t.NegativeSoftLimit = a.Limit.SoftLimitEnable && a.Pos <= a.Limit.SoftLimitNegativePos + 1e-9;
            }
            return 0;
        }

        public static int CopyOut(byte[] image, int addr, int size, byte[] data)
        {
            if (data == null || addr < 0 || size < 0 || addr + size > image.Length || size > data.Length) return ErrorCode.InvalidArgument;
            Array.Copy(image, addr, data, 0, size);
            return 0;
        }

        public static int CopyIn(byte[] image, int addr, int size, byte[] data)
        {
            if (data == null || addr < 0 || size < 0 || addr + size > image.Length || size > data.Length) return ErrorCode.InvalidArgument;
            Array.Copy(data, 0, image, addr, size);
            return 0;
        }

        public static int GetBit(byte[] image, int addr, int bit, out byte value)
        {
            value = 0;
            if (addr < 0 || addr >= image.Length || bit < 0 || bit > 7) return ErrorCode.InvalidArgument;
            value = (byte)((image[addr] >> bit) & 1);
            return 0;
        }

        public static int SetBit(byte[] image, int addr, int bit, bool on)
        {
            if (addr < 0 || addr >= image.Length || bit < 0 || bit > 7) return ErrorCode.InvalidArgument;
            if (on) image[addr] |= (byte)(1 << bit); else image[addr] &= (byte)~(1 << bit);
            return 0;
        }

        public static int CreateBuffer(int channel, uint points)
        {
            if (Channels.ContainsKey(channel)) return ErrorCode.BufferExists;
            if (points == 0) return ErrorCode.InvalidArgument;
            Channels[channel] = new PathChannel { Capacity = points };
            return 0;
        }

        public static int FreeBuffer(int channel)
        {
            if (!Channels.TryGetValue(channel, out var c)) return ErrorCode.BufferNotCreated;
            c.Clear();
            Channels.Remove(channel);
            return 0;
        }

        public static int Channel(int channel, Func<PathChannel, int> f) => Channels.TryGetValue(channel, out var c) ? f(c) : ErrorCode.BufferNotCreated;

        /// <summary>Readies the axes of a path channel and makes its move the axes' motion.</summary>
        public static int StartChannel(PathChannel c, ChannelMove m)
        {
            foreach (var a in m.Axes)
            {
                if (EStop) return ErrorCode.EmergencyStop;
                if (a.Alarm != 0) return ErrorCode.AxisAlarm;
                if (!a.Servo) return ErrorCode.ServoOff;
            }
            Begin(m);
            return 0;
        }

        public static void Claim(Move m, SimAxis a)
        {
            if (m.Axes.Contains(a)) return;
            if (a.Move != null && a.Move != m) Kill(a.Move);
            m.Axes = m.Axes.Concat(new[] { a }).ToArray();
            a.Move = m;
        }
    }

    internal abstract class Move
    {
        public SimAxis[] Axes;
        public OperationState Kind;
        /// <summary>Advances by dt; true when finished.</summary>
        public abstract bool Step(double dt);
        public abstract void RequestStop();
        public virtual void Finished() { }
        public virtual void Aborted() { }
    }

    /// <summary>A move along a path P(s), s = 0..Length, with a trapezoidal speed profile.</summary>
    internal class PathMove : Move
    {
        readonly Func<double, double[]> path;
        public readonly double Length;
        readonly double vmax, acc, dec;
        public double S, V, EndV;
        bool stopping;

        public PathMove(SimAxis[] axes, Func<double, double[]> path, double length, double vel, double acc, double dec, OperationState kind)
        {
            Axes = axes; this.path = path; Length = Math.Max(0, length); vmax = vel; this.acc = acc; this.dec = dec; Kind = kind;
            var e = path(Length);
            for (int i = 0; i < axes.Length && i < e.Length; i++) axes[i].Target = e[i];
        }

        public static PathMove Line(SimAxis[] axes, double[] start, double[] end, double vel, double acc, double dec, OperationState kind)
        {
            double len = Math.Sqrt(start.Select((x, i) => (end[i] - x) * (end[i] - x)).Sum());
            return new PathMove(axes, s => s >= len ? end : start.Select((x, i) => x + (end[i] - x) * s / len).ToArray(), len, vel, acc, dec, kind);
        }

        /// <summary>Circular arc from a through b to e (2 or 3 axes); a straight line when the points are collinear.</summary>
        public static PathMove Arc(SimAxis[] axes, double[] a, double[] b, double[] e, double vel, double acc, double dec, OperationState kind)
        {
            double[] A = To3(a), B = To3(b), C = To3(e);
            double[] u = Sub(A, C), w = Sub(B, C), uxw = Cross(u, w);
            double n2 = Dot(uxw, uxw);
            if (n2 < 1e-18) return Line(axes, a, e, vel, acc, dec, kind);
            double[] num = Cross(Sub(Mul(w, Dot(u, u)), Mul(u, Dot(w, w))), uxw);
            double[] o = Add(C, Mul(num, 1 / (2 * n2)));
            double r = Math.Sqrt(Dot(Sub(A, o), Sub(A, o)));
            double[] nrm = Cross(Sub(B, A), Sub(C, B));
            nrm = Mul(nrm, 1 / Math.Sqrt(Dot(nrm, nrm)));
            double[] ux = Mul(Sub(A, o), 1 / r), vy = Cross(nrm, ux);
            double ang(double[] p) { var d = Sub(p, o); double t = Math.Atan2(Dot(d, vy), Dot(d, ux)); return t <= 1e-12 ? t + 2 * Math.PI : t; }
            double sweep = ang(C);
            double len = r * sweep;
            int n = a.Length;
            return new PathMove(axes, s =>
            {
                if (s >= len) return e;
                double phi = s / r;
                var p = Add(o, Add(Mul(ux, r * Math.Cos(phi)), Mul(vy, r * Math.Sin(phi))));
                return p.Take(n).ToArray();
            }, len, vel, acc, dec, kind);
        }

        static double[] To3(double[] p) => new[] { p[0], p.Length > 1 ? p[1] : 0, p.Length > 2 ? p[2] : 0 };
        static double[] Sub(double[] x, double[] y) => new[] { x[0] - y[0], x[1] - y[1], x[2] - y[2] };
        static double[] Add(double[] x, double[] y) => new[] { x[0] + y[0], x[1] + y[1], x[2] + y[2] };
        static double[] Mul(double[] x, double k) => new[] { x[0] * k, x[1] * k, x[2] * k };
        static double Dot(double[] x, double[] y) => x[0] * y[0] + x[1] * y[1] + x[2] * y[2];
        static double[] Cross(double[] x, double[] y) => new[] { x[1] * y[2] - x[2] * y[1], x[2] * y[0] - x[0] * y[2], x[0] * y[1] - x[1] * y[0] };

        public override void RequestStop() => stopping = true;

        public override bool Step(double dt)
        {
            if (Length <= 1e-12) { Write(path(Length)); return true; }
            if (stopping)
            {
                V = dec > 0 ? Math.Max(0, V - dec * dt) : 0;
                S = Math.Min(Length, S + V * dt);
                Write(path(S));
                return V <= 0 || S >= Length;
            }
            double rem = Length - S;
            double v = acc > 0 ? Math.Min(vmax, V + acc * dt) : vmax;
            if (dec > 0) v = Math.Min(v, Math.Sqrt(EndV * EndV + 2 * dec * rem));
            if (v <= 0) v = Math.Min(vmax, rem / dt);
            if (v * dt >= rem) { S = Length; V = Math.Min(v, Math.Max(EndV, 0)); Write(path(Length)); return true; }
            S += v * dt; V = v;
            Write(path(S));
            return false;
        }

        void Write(double[] p) { for (int i = 0; i < Axes.Length && i < p.Length; i++) Axes[i].Pos = p[i]; }
    }

    internal class JogMove : Move
    {
        readonly double target, acc, dec;
        double v;
        bool stopping;
        public JogMove(SimAxis a, double velocity, double acc, double dec) { Axes = new[] { a }; target = velocity; this.acc = acc; this.dec = dec; Kind = OperationState.Jog; }
        public override void RequestStop() => stopping = true;
        public override bool Step(double dt)
        {
            double goal = stopping ? 0 : target;
            bool speedingUp = Math.Abs(goal) > Math.Abs(v) && Math.Sign(goal) != -Math.Sign(v);
            double rate = speedingUp ? acc : dec;
            if (rate <= 0) v = goal;
            else if (v < goal) v = Math.Min(goal, v + rate * dt);
            else v = Math.Max(goal, v - rate * dt);
            Axes[0].Pos += v * dt;
            return stopping && v == 0;
        }
    }

    /// <summary>Search for a switch (machine position), shift, then the position becomes HomePosition; a stop ends it where the axis comes to rest, not homed.</summary>
    internal class HomeMove : Move
    {
        readonly SimAxis a;
        readonly double home, shift, shiftVel, shiftAcc;
        PathMove phase;
        int stage;
        bool stopping;
        public HomeMove(SimAxis a, double? target, double vel, double acc, double shift, double shiftVel, double shiftAcc, double home)
        {
            this.a = a; Axes = new[] { a }; Kind = OperationState.Home;
            this.home = home; this.shift = shift; this.shiftVel = shiftVel > 0 ? shiftVel : 10; this.shiftAcc = shiftAcc;
            if (target.HasValue) phase = PathMove.Line(Axes, new[] { a.Pos }, new[] { target.Value + a.Offset }, vel > 0 ? vel : 10, acc, acc, Kind);
            else stage = 1;
            a.Target = home;
        }
        public override void RequestStop() { stopping = true; phase?.RequestStop(); }
        public override bool Step(double dt)
        {
            if (stopping) return phase == null || phase.Step(dt);
            if (stage == 0) { if (phase.Step(dt)) { stage = 1; phase = null; } return false; }
            if (stage == 1)
            {
                stage = 2;
                if (shift != 0) phase = PathMove.Line(Axes, new[] { a.Pos }, new[] { a.Pos + shift }, shiftVel, shiftAcc, shiftAcc, Kind);
            }
            if (phase != null && !phase.Step(dt)) return false;
            a.Offset += home - a.Pos;
            a.Pos = a.PrevPos = home;
            a.HomeDone = true;
            return true;
        }
    }

    /// <summary>A look-ahead buffer: queued command points, configuration and run state.</summary>
    internal class PathChannel
    {
        public uint Capacity, Completed;
        public readonly List<AdvMotion.PathIntplLookaheadCommandPoint> Queue = new List<AdvMotion.PathIntplLookaheadCommandPoint>();
        public AdvMotion.PathIntplLookaheadConfiguration Config = new AdvMotion.PathIntplLookaheadConfiguration();
        public AdvMotion.PathIntplLookaheadState State = AdvMotion.PathIntplLookaheadState.Idle;
        public ChannelMove Move;

        public int Clear()
        {
            if (Move != null) Engine.Kill(Move);
            Queue.Clear(); Completed = 0; State = AdvMotion.PathIntplLookaheadState.Idle;
            return 0;
        }

        public int Configure(AdvMotion.PathIntplLookaheadConfiguration c)
        {
            if (c == null || c.AxisCount < 0) return ErrorCode.InvalidArgument;
            if (State == AdvMotion.PathIntplLookaheadState.Executing) return ErrorCode.AxisBusy;
            Config = c;
            return 0;
        }

        public int Add(AdvMotion.PathIntplLookaheadCommand cmd)
        {
            if (cmd == null || cmd.NumPoints < 0) return ErrorCode.InvalidArgument;
            if (Queue.Count + cmd.NumPoints > Capacity) return ErrorCode.BufferFull;
            for (int i = 0; i < cmd.NumPoints; i++) if (cmd.Point[i] == null) return ErrorCode.InvalidArgument;
            for (int i = 0; i < cmd.NumPoints; i++) Queue.Add(cmd.Point[i]);
            return 0;
        }

        public int Start()
        {
            if (State == AdvMotion.PathIntplLookaheadState.Executing) return 0;
            var axes = new List<SimAxis>();
            void add(int i) { if (i >= 0 && i < Engine.MaxAxes && Engine.Axes[i].Present && !axes.Contains(Engine.Axes[i])) axes.Add(Engine.Axes[i]); }
            for (int i = 0; i < Config.AxisCount; i++) add(Config.Axis[i]);
            foreach (var p in Queue) foreach (int i in ChannelMove.AxesOf(p)) add(i);
            var m = new ChannelMove(this, axes.ToArray());
            int r = Engine.StartChannel(this, m);
            if (r != 0) return r;
            Move = m;
            State = AdvMotion.PathIntplLookaheadState.Executing;
            return 0;
        }

        public int Stop()
        {
            if (State != AdvMotion.PathIntplLookaheadState.Executing) return 0;
            Engine.Kill(Move);
            return 0;
        }

        public void Fill(AdvMotion.PathIntplLookaheadStatus s)
        {
            s.State = State;
            s.RemainCommandCount = (uint)Queue.Count;
            s.MaxBuffer = Capacity;
            s.FreeBuffer = Capacity - (uint)Queue.Count;
            s.CompletedCommandCount = Completed;
        }
    }

    /// <summary>Runs a channel's queue: the point at the head stays queued until it has been carried out.</summary>
    internal class ChannelMove : Move
    {
        readonly PathChannel ch;
        PathMove seg;
        double segTime, segVel, sleepLeft = -1, carryV;
        readonly List<AdvMotion.SetOutputBitData> pending = new List<AdvMotion.SetOutputBitData>();
        List<AdvMotion.SetOutputBitData> active = new List<AdvMotion.SetOutputBitData>();

        public ChannelMove(PathChannel ch, SimAxis[] axes) { this.ch = ch; Axes = axes; Kind = OperationState.Path; }

        public static IEnumerable<int> AxesOf(AdvMotion.PathIntplLookaheadCommandPoint p)
        {
            switch (p.Type)
            {
                case AdvMotion.PathIntplLookaheadSegmentType.Linear: return p.Data_Linear.Axis.Take(p.Data_Linear.AxisCount);
                case AdvMotion.PathIntplLookaheadSegmentType.ThroughAndEndCircular: return p.Data_ThroughAndEndCircular.Axis;
                case AdvMotion.PathIntplLookaheadSegmentType.ThroughAndEnd3DCircular: return p.Data_ThroughAndEnd3DCircular.Axis;
                default: return new int[0];
            }
        }

        static bool IsMotion(AdvMotion.PathIntplLookaheadCommandPoint p) => AxesOf(p).Any();

        public override void RequestStop() => Engine.Kill(this);
        public override void Aborted() { ch.State = AdvMotion.PathIntplLookaheadState.Stopped; ch.Move = null; seg = null; sleepLeft = -1; }
        public override void Finished() { ch.State = AdvMotion.PathIntplLookaheadState.Idle; ch.Move = null; }

        void Done()
        {
            ch.Queue.RemoveAt(0);
            ch.Completed++;
        }

        static void Fire(AdvMotion.SetOutputBitData d) => Engine.SetBit(Engine.Out, d.ByteAddress, d.BitAddress, d.Value != 0);

        public override bool Step(double dt)
        {
            for (int guard = 0; guard < 1000; guard++)
            {
                if (seg != null)
                {
                    bool end = seg.Step(dt);
                    segTime += dt;
                    foreach (var t in active.ToArray())
                    {
                        double rem = seg.Length - seg.S;
                        bool due = t.Type == AdvMotion.PathIntplOutputType.CompletedDistance ? seg.S >= t.TriggerValue
                            : t.Type == AdvMotion.PathIntplOutputType.RemainingDistance ? rem <= t.TriggerValue
                            : t.Type == AdvMotion.PathIntplOutputType.CompletedTime ? segTime * 1000 >= t.TriggerValue
                            : rem / Math.Max(segVel, 1e-9) * 1000 <= t.TriggerValue;
                        if (due || end) { Fire(t); active.Remove(t); }
                    }
                    if (end) { carryV = seg.V; seg = null; Done(); }
                    return false;
                }
                if (sleepLeft >= 0)
                {
                    sleepLeft -= dt;
                    if (sleepLeft <= 0) { sleepLeft = -1; Done(); }
                    return false;
                }
                if (ch.Queue.Count == 0)
                {
                    foreach (var t in pending) Fire(t);
                    pending.Clear();
                    return ch.Config.StopOnEmptyBuffer;
                }
                var p = ch.Queue[0];
                switch (p.Type)
                {
                    case AdvMotion.PathIntplLookaheadSegmentType.Sleep:
                        carryV = 0;
                        if (p.Data_Sleep.Milliseconds == 0) { Done(); continue; }
                        sleepLeft = p.Data_Sleep.Milliseconds / 1000.0;
                        return false;
                    case AdvMotion.PathIntplLookaheadSegmentType.SetOutputBit:
                        if (p.Data_SetOutputBit.Type == AdvMotion.PathIntplOutputType.Immediate) Fire(p.Data_SetOutputBit);
                        else pending.Add(p.Data_SetOutputBit);
                        Done();
                        continue;
                    default:
                        seg = Segment(p, out segVel);
                        if (seg == null) { Done(); continue; }
                        seg.V = carryV;
                        seg.EndV = NextVelocity();
                        segTime = 0;
                        active = new List<AdvMotion.SetOutputBitData>(pending);
                        pending.Clear();
                        continue;
                }
            }
            return false;
        }

        /// <summary>Speed the path may keep into the next motion point (0 before a sleep or the end).</summary>
        double NextVelocity()
        {
            for (int i = 1; i < ch.Queue.Count; i++)
            {
                var q = ch.Queue[i];
                if (q.Type == AdvMotion.PathIntplLookaheadSegmentType.SetOutputBit) continue;
                return IsMotion(q) ? Velocity(q) : 0;
            }
            return 0;
        }

        double Velocity(AdvMotion.PathIntplLookaheadCommandPoint p)
        {
            double v = p.SetSegmentCompositeVel ? p.SegmentCompositeVel : ch.Config.CompositeVel;
            return v > 0 ? v : 10;
        }

        PathMove Segment(AdvMotion.PathIntplLookaheadCommandPoint p, out double vel)
        {
            vel = Velocity(p);
            var ids = AxesOf(p).ToArray();
            if (ids.Length == 0 || ids.Any(i => i < 0 || i >= Engine.MaxAxes || !Engine.Axes[i].Present)) return null;
            var ax = ids.Select(i => Engine.Axes[i]).ToArray();
            foreach (var a in ax) Engine.Claim(this, a);
            var start = ax.Select(a => a.Pos).ToArray();
            double acc = ch.Config.CompositeAcc;
            switch (p.Type)
            {
                case AdvMotion.PathIntplLookaheadSegmentType.Linear:
                    var end = p.Data_Linear.Target.Take(ids.Length).ToArray();
                    double len = Math.Sqrt(start.Select((x, i) => (end[i] - x) * (end[i] - x)).Sum());
                    for (int i = 0; i < ids.Length && len > 0; i++)
                    {
                        int cfg = Array.IndexOf(ch.Config.Axis, ids[i], 0, Math.Max(0, ch.Config.AxisCount));
                        double lim = cfg >= 0 ? ch.Config.VelocityLimit[cfg] : 0, part = Math.Abs(end[i] - start[i]) / len;
                        if (lim > 0 && vel * part > lim) vel = lim / part;
                    }
                    return PathMove.Line(ax, start, end, vel, acc, acc, Kind);
                case AdvMotion.PathIntplLookaheadSegmentType.ThroughAndEndCircular:
                    return PathMove.Arc(ax, start, p.Data_ThroughAndEndCircular.ThroughPos, p.Data_ThroughAndEndCircular.EndPos, vel, acc, acc, Kind);
                default:
                    return PathMove.Arc(ax, start, p.Data_ThroughAndEnd3DCircular.ThroughPos, p.Data_ThroughAndEnd3DCircular.EndPos, vel, acc, acc, Kind);
            }
        }
    }
}
