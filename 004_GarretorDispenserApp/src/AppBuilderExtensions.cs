/*
 * Returns the configuration a DefaultAppBuilder loaded; it is null before Config runs, and the
 * builder must be a DefaultAppBuilder.
 */
using Microsoft.Extensions.Configuration;

namespace Garretor.DispenserApp
{
    public static partial class AppBuilderExtensions
    {
        public static IConfiguration GetConfiguration(this IAppBuilder builder)
        {
            return (builder as DefaultAppBuilder).Configuration;
        }
    }
}
