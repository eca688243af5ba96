using Garretor.DispenserApp.DataBuses;

namespace Garretor.DispenserApp
{
    public static partial class AppBuilderExtensions
    {
        /// <summary>Configures the default UDP bus from the builder's section 'DataBus'.</summary>
        public static IAppBuilder ConfigDataBus(this IAppBuilder builder)
        {
            builder.GetConfiguration().ConfigDataBus();
            return builder;
        }
    }
}
