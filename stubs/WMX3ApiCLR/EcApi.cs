// Stand-in for the WMX3 runtime's EtherCAT API (WMX3ApiCLR.EcApiCLR): the simulated master's slave list,
// drive operation modes, drive-side homing and SDO reads.
using WMX3ApiCLR.Simulation;

namespace WMX3ApiCLR.EcApiCLR
{
    public enum EcOperationMode { None = 0, PP = 1, PV = 3, TQ = 4, HM = 6, CSP = 8, CSV = 9, CST = 10 }

    public class EcAxisInfo
    {
        public int Axis;
        public EcOperationMode OperationMode = EcOperationMode.CSP;
    }

    public class EcSlaveInfo
    {
        public int Id, VendorId, ProductCode, InputAddr, OutputAddr, InputSize, OutputSize;
        /// <summary>One entry per axis channel of the slave; an entry may be null.</summary>
        public EcAxisInfo[] AxisInfo = new EcAxisInfo[0];
        internal EcSlaveInfo Copy()
        {
            var c = (EcSlaveInfo)MemberwiseClone();
            c.AxisInfo = new EcAxisInfo[AxisInfo.Length];
            for (int i = 0; i < AxisInfo.Length; i++)
                if (AxisInfo[i] != null) c.AxisInfo[i] = new EcAxisInfo { Axis = AxisInfo[i].Axis, OperationMode = AxisInfo[i].OperationMode };
            return c;
        }
    }

    public class EcMasterInfo
    {
        public int NumOfSlaves;
        public EcSlaveInfo[] Slaves = new EcSlaveInfo[0];
    }

    public class Ecat : System.IDisposable
    {
        readonly WMX3Api api;
        public Ecat(WMX3Api f) { api = f; }
        public void Dispose() { }

        public int GetMasterInfo(EcMasterInfo info) => Engine.Call(api, () =>
        {
            info.NumOfSlaves = Engine.Slaves.Count;
            info.Slaves = new EcSlaveInfo[Engine.Slaves.Count];
            for (int i = 0; i < info.Slaves.Length; i++) info.Slaves[i] = Engine.Slaves[i].Copy();
            return 0;
        });

        public int SetAxisMode(int slaveId, int axisIndex, EcOperationMode mode) => Engine.Call(api, () =>
        {
            var s = Engine.Slave(slaveId);
            if (s == null || axisIndex < 0 || axisIndex >= s.AxisInfo.Length || s.AxisInfo[axisIndex] == null) return ErrorCode.InvalidArgument;
            s.AxisInfo[axisIndex].OperationMode = mode;
            return 0;
        });

        /// <summary>
        /// Drive-side homing in HM mode. Methods 1 and 17 search the negative limit switch, 2 and 18 the
        /// positive one (1 and 2 then take the Z pulse). Velocities are in drive units.
        /// </summary>
        public int StartAxisHM(int slaveId, int axisIndex, int method, double fastVelocity, double slowVelocity, double acc) => Engine.Call(api, () =>
        {
            var s = Engine.Slave(slaveId);
            if (s == null || axisIndex < 0 || axisIndex >= s.AxisInfo.Length || s.AxisInfo[axisIndex] == null) return ErrorCode.InvalidArgument;
            if (s.AxisInfo[axisIndex].OperationMode != EcOperationMode.HM) return ErrorCode.InvalidArgument;
            bool positive = method == 2 || method == 18;
            return Engine.StartDriveHome(s.AxisInfo[axisIndex].Axis, positive, fastVelocity, acc);
        });

        /// <summary>Reads an object dictionary entry of a slave (SDO upload).</summary>
        public int SdoUpload(int slaveId, int index, int subIndex, ref int value)
        {
            int v = 0;
            int r = Engine.Call(api, () =>
            {
                var s = Engine.Slave(slaveId);
                if (s == null) return ErrorCode.InvalidArgument;
                Engine.Sdo.TryGetValue((slaveId, index, subIndex), out v);
                return 0;
            });
            value = v;
            return r;
        }
    }
}
