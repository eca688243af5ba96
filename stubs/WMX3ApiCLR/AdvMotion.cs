// Stand-in for the WMX3 runtime's advanced-motion API (WMX3ApiCLR.AdvancedMotion / AdvMotion): look-ahead
// path-interpolation buffers per channel that the simulated engine executes (linear and circular segments,
// sleeps, output bits triggered by distance or time).
using System;
using System.Collections.Generic;
using WMX3ApiCLR.Simulation;

namespace WMX3ApiCLR
{
    public class AdvMotion
    {
        // Alias members (same value) are the other spellings the program's files use (the older dispensing
        // versions name the trigger point after the segment's start or end).
        public enum PathIntplLookaheadSegmentType
        {
            Linear = 0, Sleep = 1, SetOutputBit = 2, ThroughAndEndCircular = 3, ThroughAndEnd3DCircular = 4,
            SegTypeLinear = Linear, SegTypeSleep = Sleep, IO_SLEEP = Sleep,
            PathIntplLookaheadSegment_Linear = Linear, PathIntplLookaheadSegment_Sleep = Sleep, PathIntplLookaheadSegment_SetOutputBit = SetOutputBit,
            WMX3Api_PathIntplSegmentLinear = Linear, WMX3Api_PathIntplSegmentSleep = Sleep, WMX3Api_PathIntplSegmentSetOutputBit = SetOutputBit
        }
        public enum PathIntplLookaheadState
        {
            Idle = 0, Executing = 1, Stopping = 2, Stopped = 3,
            PathIntplLookaheadState_Running = Executing, WMX3Api_PathIntplLookaheadStateRunning = Executing
        }
        public enum PathIntplOutputType
        {
            Immediate = 0, CompletedDistance = 1, RemainingDistance = 2, CompletedTime = 3, RemainingTime = 4,
            OutBit = Immediate, CompletedDist = CompletedDistance, RemainingDist = RemainingDistance,
            PathIntplOutputType_AtSegmentStart = CompletedDistance, PathIntplOutputType_BeforeSegmentEnd = RemainingDistance,
            PathIntplOutputType_AfterSegmentEnd = CompletedDistance, PathIntplOutputType_BeforeSegmentEndTime = RemainingTime,
            PathIntplOutputType_AfterSegmentEndTime = CompletedTime,
            WMX3Api_PathIntplOuputCurPosToEndExec = CompletedDistance, WMX3Api_PathIntplOuputCurPosOffsetToEndExec = RemainingDistance,
            WMX3Api_PathIntplOuputTimeBased = CompletedTime, WMX3Api_PathIntplOuputTimeBasedToEndExec = CompletedTime,
            WMX3Api_PathIntplOuputTimeBasedOffsetToEndExec = RemainingTime
        }
        public enum PathIntplOutputSource { IOOutput = 0, Immediately = IOOutput, PathIntplOutputSource_Distance = IOOutput, WMX3Api_PathIntplOutputSourceTime = IOOutput }

        public class PathIntplLookaheadConfiguration
        {
            public int AxisCount;
            public int[] Axis = new int[Engine.MaxAxes];
            public double[] VelocityLimit = new double[Engine.MaxAxes], AccLimit = new double[Engine.MaxAxes];
            public double CompositeVel, CompositeAcc, SampleDistance, AngleToleranceDegrees;
            public bool StopOnEmptyBuffer = true, SetAngleTolerance;
        }

        public class LinearData { public int AxisCount; public int[] Axis = new int[Engine.MaxAxes]; public double[] Target = new double[Engine.MaxAxes]; }
        public class SleepData { public uint Milliseconds; }
        public class SetOutputBitData
        {
            public PathIntplOutputType Type; public PathIntplOutputSource Source;
            public int ByteAddress, BitAddress, Value; public double TriggerValue;
        }
        public class CircularData { public int[] Axis = new int[2]; public double[] ThroughPos = new double[2], EndPos = new double[2]; }
        public class Circular3DData { public int[] Axis = new int[3]; public double[] ThroughPos = new double[3], EndPos = new double[3]; }

        public class PathIntplLookaheadCommandPoint
        {
            public PathIntplLookaheadSegmentType Type;
            public LinearData Data_Linear = new LinearData();
            public SleepData Data_Sleep = new SleepData();
            public SetOutputBitData Data_SetOutputBit = new SetOutputBitData();
            public CircularData Data_ThroughAndEndCircular = new CircularData();
            public Circular3DData Data_ThroughAndEnd3DCircular = new Circular3DData();
            public bool SetSegmentCompositeVel;
            public double SegmentCompositeVel, SmoothRadius;
        }

        public class PathIntplLookaheadCommand
        {
            public int NumPoints;
            public PointList Point = new PointList();
        }

        /// <summary>Grows as points are written, so any NumPoints fits.</summary>
        public class PointList
        {
            internal readonly List<PathIntplLookaheadCommandPoint> Items = new List<PathIntplLookaheadCommandPoint>();
            public PathIntplLookaheadCommandPoint this[int i]
            {
                get => i < Items.Count ? Items[i] : null;
                set { while (Items.Count <= i) Items.Add(null); Items[i] = value; }
            }
        }

        public class PathIntplLookaheadStatus
        {
            public PathIntplLookaheadState State;
            public uint RemainCommandCount, FreeBuffer, MaxBuffer;
            /// <summary>Points finished since the buffer was last cleared.</summary>
            public uint CompletedCommandCount;
        }

        readonly WMX3Api api;
        internal AdvMotion(WMX3Api api) { this.api = api; }

        public int CreatePathIntplLookaheadBuffer(int channel, uint points) => Engine.Call(api, () => Engine.CreateBuffer(channel, points));
        public int FreePathIntplLookaheadBuffer(int channel) => Engine.Call(api, () => Engine.FreeBuffer(channel));
        public int ClearPathIntplLookahead(int channel) => Engine.Call(api, () => Engine.Channel(channel, c => c.Clear()));
        public int SetPathIntplLookaheadConfiguration(int channel, PathIntplLookaheadConfiguration config) => Engine.Call(api, () => Engine.Channel(channel, c => c.Configure(config)));
        public int AddPathIntplLookaheadCommand(int channel, PathIntplLookaheadCommand command) => Engine.Call(api, () => Engine.Channel(channel, c => c.Add(command)));
        public int StartPathIntplLookahead(int channel) => Engine.Call(api, () => Engine.Channel(channel, c => c.Start()));
        public int StopPathIntplLookahead(int channel) => Engine.Call(api, () => Engine.Channel(channel, c => c.Stop()));

        /// <summary>A channel without a buffer reports MaxBuffer 0 and no error.</summary>
        public int GetPathIntplLookaheadStatus(int channel, PathIntplLookaheadStatus status) => Engine.Call(api, () =>
        {
            if (Engine.Channels.TryGetValue(channel, out var c)) c.Fill(status);
            else { status.State = PathIntplLookaheadState.Idle; status.RemainCommandCount = status.FreeBuffer = status.MaxBuffer = status.CompletedCommandCount = 0; }
            return 0;
        });
    }

    public class AdvancedMotion : IDisposable
    {
        public AdvMotion AdvMotion { get; }
        public AdvancedMotion(WMX3Api f) { AdvMotion = new AdvMotion(f); }
        public void Dispose() { }
    }
}
