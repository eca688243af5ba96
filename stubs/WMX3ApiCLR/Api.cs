// Stand-in for the WMX3 motion runtime's .NET API (WMX3ApiCLR): device, engine status, CoreMotion
// (motion, homing, parameters, servo control, status) and the IO image. Every call goes to the in-memory
// simulated EtherCAT master in Engine.cs and returns an error code (0 = no error).
using System;
using System.IO;
using System.Text;
using WMX3ApiCLR.Simulation;

namespace WMX3ApiCLR
{
    public enum DeviceType { DeviceTypeNormal = 0 }
    public enum EngineState { Idle = 0, Running = 1, Communicating = 2, Shutdown = 3, Unknown = 4 }
    public enum EStopLevel { Final = 0, Level1 = 1 }
    public enum ProfileType { Trapezoidal = 0, SCurve = 1 }
    public enum OperationState { Idle = 0, Pos = 1, Jog = 2, Home = 3, Intpl = 4, Path = 5, Stop = 6 }

    /// <summary>Error codes returned by every call.</summary>
    public static class ErrorCode
    {
        public const int None = 0, DeviceNotCreated = 1, EngineNotRunning = 2, InvalidAxis = 3, ServoOff = 4,
            AxisAlarm = 5, EmergencyStop = 6, InvalidArgument = 7, BufferNotCreated = 8, BufferFull = 9,
            BufferExists = 10, AxisBusy = 11;
        public static string ToText(int code)
        {
            switch (code)
            {
                case None: return "No error";
                case DeviceNotCreated: return "Device not created";
                case EngineNotRunning: return "Engine not running";
                case InvalidAxis: return "Invalid axis";
                case ServoOff: return "Servo is off";
                case AxisAlarm: return "Axis alarm";
                case EmergencyStop: return "Emergency stop";
                case InvalidArgument: return "Invalid argument";
                case BufferNotCreated: return "Buffer not created";
                case BufferFull: return "Buffer full";
                case BufferExists: return "Buffer already created";
                case AxisBusy: return "Axis busy";
                default: return "Error " + code;
            }
        }
    }

    public class EngineStatus { public EngineState State; }

    public class ModuleVersion
    {
        public string FileName = "";
        public int MajorVersion, MinorVersion, RevisionVersion, FixVersion;
    }

    public class ModulesInfo
    {
        public ModuleVersion Engine = new ModuleVersion();
        public ModuleVersion[] Modules = new ModuleVersion[0];
        public int NumOfModules;
    }

    /// <summary>A connection to the (simulated) engine.</summary>
    public class WMX3Api : IDisposable
    {
        internal bool Created;
        public string DeviceName = "";
        public static string ErrorToString(int code) => ErrorCode.ToText(code);

        public int CreateDevice(string path, DeviceType type, uint waitTimeMilliseconds)
        {
            lock (Engine.Lock)
            {
                if (!Engine.Started) return ErrorCode.EngineNotRunning;
                Created = true;
                return 0;
            }
        }
        public int SetDeviceName(string name) { DeviceName = name ?? ""; return Created ? 0 : ErrorCode.DeviceNotCreated; }
        public int CloseDevice() { Created = false; return 0; }
        public void Dispose() { Created = false; }
        public int StartCommunication(uint waitTimeMilliseconds) => Engine.Call(this, () => Engine.SetCommunicating(true));
        public int StopCommunication(uint waitTimeMilliseconds) => Engine.Call(this, () => Engine.SetCommunicating(false));

        public int GetEngineStatus(EngineStatus status)
        {
            lock (Engine.Lock)
            {
                status.State = Engine.Started ? (Engine.Communicating ? EngineState.Communicating : EngineState.Running) : EngineState.Shutdown;
                return Created ? 0 : ErrorCode.DeviceNotCreated;
            }
        }

        public int GetModulesInfo(ModulesInfo info)
        {
            lock (Engine.Lock)
            {
                if (!Created) return ErrorCode.DeviceNotCreated;
                info.Engine = Engine.Version("Engine");
                info.Modules = new[] { Engine.Version("CoreMotion.dll"), Engine.Version("WMXSlave.dll"), Engine.Version("AdvancedMotion.dll"), Engine.Version("Io.dll"), Engine.Version("EcApi.dll") };
                info.NumOfModules = info.Modules.Length;
                return 0;
            }
        }
    }

    public class Profile
    {
        public ProfileType Type;
        public double Velocity, Acc, Dec, JerkAcc, JerkDec;
    }

    public class CoreMotionAxisStatus
    {
        public bool CommandReady, ServoOn, AmpAlarm, PositiveLS, NegativeLS, HomeSwitch, HomeDone, InPos,
            PositiveSoftLimit, NegativeSoftLimit, MotionComplete;
        public int AmpAlarmCode;
        public double PosCmd, ActualPos, VelocityCmd, ActualVelocity, EncoderCount, TargetPos;
        public OperationState OpState;
    }

    public class CoreMotionStatus
    {
        public CoreMotionAxisStatus[] AxesStatus = NewAxes();
        public EngineState EngineState = EngineState.Shutdown;
        public bool EmergencyStop;
        public EStopLevel EmergencyStopLevel;
        public int NumOfInterrupts = 1;
        public double[] CycleTimeMilliseconds = new double[1];
        public long[] CycleCounter = new long[1];

        static CoreMotionAxisStatus[] NewAxes()
        {
            var a = new CoreMotionAxisStatus[Engine.MaxAxes];
            for (int i = 0; i < a.Length; i++) a[i] = new CoreMotionAxisStatus();
            return a;
        }
    }

    /// <summary>Motion commands (nested command types as the callers name them: Motion.PosCommand ...).</summary>
    public class Motion
    {
        public class PosCommand { public int Axis; public double Target; public Profile Profile = new Profile(); }
        public class JogCommand { public int Axis; public Profile Profile = new Profile(); }
        public class LinearIntplCommand
        {
            public int AxisCount; public int[] Axis = new int[Engine.MaxAxes]; public double[] Target = new double[Engine.MaxAxes];
            public Profile Profile = new Profile();
        }
        public class CenterAndEndCircularIntplCommand
        {
            public int[] Axis = new int[2]; public double[] CenterPos = new double[2], EndPos = new double[2];
            /// <summary>0 = counter-clockwise (default), 1 = clockwise.</summary>
            public int Clockwise; public Profile Profile = new Profile();
        }
        public class ThroughAndEndCircularIntplCommand
        {
            public int[] Axis = new int[2]; public double[] ThroughPos = new double[2], EndPos = new double[2]; public Profile Profile = new Profile();
        }
        public class ThroughAndEnd3DCircularIntplCommand
        {
            public int[] Axis = new int[3]; public double[] ThroughPos = new double[3], EndPos = new double[3]; public Profile Profile = new Profile();
        }
        public class HelicalIntplCommand
        {
            public int[] Axis = new int[2]; public int ZAxis; public double[] CenterPos = new double[2];
            /// <summary>Signed sweep in degrees: positive is counter-clockwise, or clockwise with Clockwise = 1.</summary>
            public double ArcLengthDegree; public double ZEndPos; public int Clockwise; public Profile Profile = new Profile();
        }

        readonly WMX3Api api;
        internal Motion(WMX3Api api) { this.api = api; }

        public int StartPos(PosCommand c) => Engine.Call(api, () => Engine.StartLinear(new[] { c.Axis }, new[] { c.Target }, false, c.Profile, OperationState.Pos));
        public int StartMov(PosCommand c) => Engine.Call(api, () => Engine.StartLinear(new[] { c.Axis }, new[] { c.Target }, true, c.Profile, OperationState.Pos));
        public int StartJog(JogCommand c) => Engine.Call(api, () => Engine.StartJog(c.Axis, c.Profile));
        public int StartLinearIntplPos(LinearIntplCommand c) => Engine.Call(api, () => Engine.StartLinear(Take(c.Axis, c.AxisCount), Take(c.Target, c.AxisCount), false, c.Profile, OperationState.Intpl));
        public int StartLinearIntplMov(LinearIntplCommand c) => Engine.Call(api, () => Engine.StartLinear(Take(c.Axis, c.AxisCount), Take(c.Target, c.AxisCount), true, c.Profile, OperationState.Intpl));
        public int StartCircularIntplPos(CenterAndEndCircularIntplCommand c) => Engine.Call(api, () => Engine.StartCenterArc(c, false));
        public int StartCircularIntplMov(CenterAndEndCircularIntplCommand c) => Engine.Call(api, () => Engine.StartCenterArc(c, true));
        public int StartCircularIntplPos(ThroughAndEndCircularIntplCommand c) => Engine.Call(api, () => Engine.StartThroughArc(c.Axis, c.ThroughPos, c.EndPos, false, c.Profile));
        public int StartCircularIntplMov(ThroughAndEndCircularIntplCommand c) => Engine.Call(api, () => Engine.StartThroughArc(c.Axis, c.ThroughPos, c.EndPos, true, c.Profile));
        public int StartCircularIntplPos(ThroughAndEnd3DCircularIntplCommand c) => Engine.Call(api, () => Engine.StartThroughArc(c.Axis, c.ThroughPos, c.EndPos, false, c.Profile));
        public int StartCircularIntplMov(ThroughAndEnd3DCircularIntplCommand c) => Engine.Call(api, () => Engine.StartThroughArc(c.Axis, c.ThroughPos, c.EndPos, true, c.Profile));
        public int StartHelicalIntplPos(HelicalIntplCommand c) => Engine.Call(api, () => Engine.StartHelix(c, false));
        public int StartHelicalIntplMov(HelicalIntplCommand c) => Engine.Call(api, () => Engine.StartHelix(c, true));
        /// <summary>Decelerating stop of whatever motion drives the axis.</summary>
        public int Stop(int axis) => Engine.Call(api, () => Engine.StopAxis(axis, false));
        /// <summary>Stop within one cycle.</summary>
        public int ExecQuickStop(int axis) => Engine.Call(api, () => Engine.StopAxis(axis, true));

        static T[] Take<T>(T[] a, int n) { var r = new T[Math.Max(0, Math.Min(n, a.Length))]; Array.Copy(a, r, r.Length); return r; }
    }

    public class Home
    {
        readonly WMX3Api api;
        internal Home(WMX3Api api) { this.api = api; }
        public int StartHome(int axis) => Engine.Call(api, () => Engine.StartHome(axis));
        /// <summary>Marks the axis homed (1) or not homed (0) without moving it.</summary>
        public int SetHomeDone(int axis, int value) => Engine.Call(api, () => Engine.SetHomeDone(axis, value != 0));
        /// <summary>Redefines the current position of an idle axis as pos (the axis does not move).</summary>
        public int SetCommandPos(int axis, double pos) => Engine.Call(api, () => Engine.WithAxis(axis, a => { if (a.Move == null) { a.Offset += pos - a.Pos; a.Pos = a.PrevPos = pos; } }));
    }

    public class Config
    {
        /// <summary>
        /// What a homing search looks for. The numbers 3, 4, 9 and 14 are the ones the program passes
        /// (home switch, home switch then Z pulse, limit switch then Z pulse, limit switch).
        /// </summary>
        public enum HomeType { CurrentPos = 0, ZPulse = 1, HS = 3, HSZPulse = 4, LSZPulse = 9, LS = 14 }
        public enum HomeDirection { Negative = 0, Positive = 1 }

        public class HomeParam
        {
            public HomeType HomeType = HomeType.CurrentPos;
            public HomeDirection HomeDirection = HomeDirection.Negative;
            public double HomingVelocitySlow = 10, HomingVelocitySlowAcc = 100, HomingVelocitySlowDec = 100;
            public double HomingVelocityFast = 10, HomingVelocityFastAcc = 100, HomingVelocityFastDec = 100;
            public double HomeShiftVelocity = 10, HomeShiftAcc = 100, HomeShiftDec = 100, HomeShiftDistance, HomePosition;
            public double HomingReverseDistance;
            public bool ImmediateStopAtLS;
            internal HomeParam Copy() => (HomeParam)MemberwiseClone();
        }

        public class LimitParam
        {
            public bool SoftLimitEnable;
            public double SoftLimitPositivePos, SoftLimitNegativePos;
            internal LimitParam Copy() => (LimitParam)MemberwiseClone();
        }

        public class SystemParam
        {
            public HomeParam[] HomeParam = Fill(() => new HomeParam());
            public LimitParam[] LimitParam = Fill(() => new LimitParam());
            static T[] Fill<T>(Func<T> f) { var a = new T[Engine.MaxAxes]; for (int i = 0; i < a.Length; i++) a[i] = f(); return a; }
        }

        readonly WMX3Api api;
        internal Config(WMX3Api api) { this.api = api; }

        public int SetHomeParam(int axis, HomeParam p) => Engine.Call(api, () => Engine.WithAxis(axis, a => a.Home = p.Copy()));
        public int GetHomeParam(int axis, HomeParam p) => Engine.Call(api, () => Engine.WithAxis(axis, a => Copy(a.Home, p)));
        public int SetLimitParam(int axis, LimitParam p) => Engine.Call(api, () => Engine.WithAxis(axis, a => a.Limit = p.Copy()));
        public int GetLimitParam(int axis, LimitParam p) => Engine.Call(api, () => Engine.WithAxis(axis, a => Copy(a.Limit, p)));

        /// <summary>Fills every axis's entries of p from the controller.</summary>
        public int GetParam(SystemParam p) => Engine.Call(api, () =>
        {
            for (int i = 0; i < Engine.MaxAxes; i++) { Copy(Engine.Axes[i].Home, p.HomeParam[i]); Copy(Engine.Axes[i].Limit, p.LimitParam[i]); }
            return 0;
        });

        /// <summary>Writes every present axis's parameters to an XML file.</summary>
        public int GetAndExportAll(string path) => Engine.Call(api, () =>
        {
            var sb = new StringBuilder("<?xml version=\"1.0\" encoding=\"utf-8\"?>\r\n<CoreMotionParameters>\r\n");
            for (int i = 0; i < Engine.MaxAxes; i++)
            {
                var a = Engine.Axes[i];
                if (!a.Present) continue;
                sb.Append("  <Axis Index=\"").Append(i).Append("\">\r\n");
                foreach (var f in typeof(HomeParam).GetFields()) sb.Append("    <").Append(f.Name).Append('>').Append(f.GetValue(a.Home)).Append("</").Append(f.Name).Append(">\r\n");
                foreach (var f in typeof(LimitParam).GetFields()) sb.Append("    <").Append(f.Name).Append('>').Append(f.GetValue(a.Limit)).Append("</").Append(f.Name).Append(">\r\n");
                sb.Append("  </Axis>\r\n");
            }
            sb.Append("</CoreMotionParameters>\r\n");
            try
            {
                var dir = Path.GetDirectoryName(path);
                if (!string.IsNullOrEmpty(dir)) Directory.CreateDirectory(dir);
                File.WriteAllText(path, sb.ToString());
                return 0;
            }
            catch (Exception) { return ErrorCode.InvalidArgument; }
        });

        static void Copy<T>(T from, T to) { foreach (var f in typeof(T).GetFields()) f.SetValue(to, f.GetValue(from)); }
    }

    public class AxisControl
    {
        readonly WMX3Api api;
        internal AxisControl(WMX3Api api) { this.api = api; }
        public int SetServoOn(int axis, int newStatus) => Engine.Call(api, () => Engine.SetServo(axis, newStatus != 0));
        public int ClearAmpAlarm(int axis) => Engine.Call(api, () => Engine.WithAxis(axis, a => { a.Alarm = 0; }));
    }

    public class CoreMotion : IDisposable
    {
        readonly WMX3Api api;
        public Motion Motion { get; }
        public Home Home { get; }
        public Config Config { get; }
        public AxisControl AxisControl { get; }

        public CoreMotion(WMX3Api f)
        {
            api = f;
            Motion = new Motion(f); Home = new Home(f); Config = new Config(f); AxisControl = new AxisControl(f);
        }

        public int GetStatus(CoreMotionStatus status) => Engine.Call(api, () => Engine.FillStatus(status));
        public int ExecEStop(EStopLevel level) => Engine.Call(api, () => Engine.SetEStop(true, level));
        public int ReleaseEStop() => Engine.Call(api, () => Engine.SetEStop(false, EStopLevel.Final));
        public void Dispose() { }
    }

    /// <summary>The process image: input and output bytes, bits and analog values.</summary>
    public class Io : IDisposable
    {
        readonly WMX3Api api;
        public Io(WMX3Api f) { api = f; }
        public void Dispose() { }

        public int GetInBytes(int addr, int size, byte[] data) => Engine.Call(api, () => Engine.CopyOut(Engine.In, addr, size, data));
        public int GetOutBytes(int addr, int size, byte[] data) => Engine.Call(api, () => Engine.CopyOut(Engine.Out, addr, size, data));
        public int SetOutBytes(int addr, int size, byte[] data) => Engine.Call(api, () => Engine.CopyIn(Engine.Out, addr, size, data));
        public int GetInBit(int addr, int bit, ref byte value) { byte v = 0; int r = Engine.Call(api, () => Engine.GetBit(Engine.In, addr, bit, out v)); value = v; return r; }
        public int GetOutBit(int addr, int bit, ref byte value) { byte v = 0; int r = Engine.Call(api, () => Engine.GetBit(Engine.Out, addr, bit, out v)); value = v; return r; }
        public int SetOutBit(int addr, int bit, byte value) => Engine.Call(api, () => Engine.SetBit(Engine.Out, addr, bit, value != 0));

        public int GetInAnalogDataChar(int addr, ref sbyte v) { var b = new byte[1]; int r = GetInBytes(addr, 1, b); v = unchecked((sbyte)b[0]); return r; }
        public int GetInAnalogDataUChar(int addr, ref byte v) { var b = new byte[1]; int r = GetInBytes(addr, 1, b); v = b[0]; return r; }
        public int GetInAnalogDataShort(int addr, ref short v) { var b = new byte[2]; int r = GetInBytes(addr, 2, b); v = BitConverter.ToInt16(b, 0); return r; }
        public int GetInAnalogDataUShort(int addr, ref ushort v) { var b = new byte[2]; int r = GetInBytes(addr, 2, b); v = BitConverter.ToUInt16(b, 0); return r; }
        public int GetOutAnalogDataChar(int addr, ref sbyte v) { var b = new byte[1]; int r = GetOutBytes(addr, 1, b); v = unchecked((sbyte)b[0]); return r; }
        public int GetOutAnalogDataUChar(int addr, ref byte v) { var b = new byte[1]; int r = GetOutBytes(addr, 1, b); v = b[0]; return r; }
        public int GetOutAnalogDataShort(int addr, ref short v) { var b = new byte[2]; int r = GetOutBytes(addr, 2, b); v = BitConverter.ToInt16(b, 0); return r; }
        public int GetOutAnalogDataUShort(int addr, ref ushort v) { var b = new byte[2]; int r = GetOutBytes(addr, 2, b); v = BitConverter.ToUInt16(b, 0); return r; }
        public int SetOutAnalogDataChar(int addr, sbyte v) => SetOutBytes(addr, 1, new[] { unchecked((byte)v) });
        public int SetOutAnalogDataUChar(int addr, byte v) => SetOutBytes(addr, 1, new[] { v });
        public int SetOutAnalogDataShort(int addr, short v) => SetOutBytes(addr, 2, BitConverter.GetBytes(v));
        public int SetOutAnalogDataUShort(int addr, ushort v) => SetOutBytes(addr, 2, BitConverter.GetBytes(v));
    }
}
