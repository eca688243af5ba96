// Stand-in for the motion runtime's application glue: its localised message table (Application.Strings),
// the runtime package check (WMX3CheckUtils.CheckPackageVersion) and the app-builder step that starts the
// runtime (AddWMX3), here starting the simulated engine.
using Garretor.DispenserApp;
using WMX3ApiCLR.Simulation;

namespace Garretor.App.WMX3
{
    /// <summary>A message of the table; Localize gives its text (the key itself: the table is not here).</summary>
    public sealed class LocalizedString
    {
        readonly string key;
        public LocalizedString(string key) { this.key = key; }
        public string Localize() => key;
        public override string ToString() => key;
    }

    public static class Application
    {
        public static class Strings
        {
            public static LocalizedString MotionSpeedIsNotlessthan0 { get; } = new LocalizedString("MotionSpeedIsNotlessthan0");
            public static LocalizedString 开始绝对线性插补命令2 { get; } = new LocalizedString("开始绝对线性插补命令2");
            public static LocalizedString 开始相对线性插补命令2 { get; } = new LocalizedString("开始相对线性插补命令2");
            public static LocalizedString 线性插补命令2 { get; } = new LocalizedString("线性插补命令2");
            public static LocalizedString 线性插补命令3 { get; } = new LocalizedString("线性插补命令3");
            public static LocalizedString 线性插补命令4 { get; } = new LocalizedString("线性插补命令4");
            public static LocalizedString 线性插补命令5 { get; } = new LocalizedString("线性插补命令5");
            public static LocalizedString 线性插补命令6 { get; } = new LocalizedString("线性插补命令6");
        }
    }
}

namespace Garretor.App.WMX3.CommonModules
{
    public static class WMX3CheckUtils
    {
        /// <summary>Version of the API this program was built with.</summary>
        public const string ApiVersion = "3.0.0.0";

        /// <summary>
        /// True when the installed runtime has the API's version. With checkDevice the runtime must also be
        /// present (here: the simulated engine is always installed).
        /// </summary>
        public static bool CheckPackageVersion(bool checkDevice) => Simulator.RuntimeVersion == ApiVersion;
    }
}

namespace Garretor.WMX3
{
    public static class WMX3AppBuilderExtensions
    {
        /// <summary>Starts the (simulated) motion runtime: engine running and EtherCAT communicating.</summary>
        public static IAppBuilder AddWMX3(this IAppBuilder builder)
        {
            Simulator.Start();
            (builder as INoticeStepMessage)?.OnStepMessage("WMX3 " + Simulator.RuntimeVersion + " started");
            return builder;
        }
    }
}
