using System.Threading.Tasks;

namespace Garretor.DispenserApp
{
	/// <summary>
	/// 数据总线APP服务配置
	/// </summary>
	public static partial class AppBuilderExtensions
	{
		/// <summary>
		/// <para>
		/// 配置默认UDP总线
		/// section 'DataBus'
		/// sectionValue {Config}
		/// 
		/// section 'databus'
		/// sectionValue {DataBusConfig}
		/// </para>
		/// </summary>
		/// <param name="builder"></param>
		/// <returns></returns>
		public static async Task<IAppBuilder> ConfigDataBusAsync( this IAppBuilder builder )
		{
			return await Task.Run( () =>
			{
				return builder.ConfigDataBus();
			} ).ConfigureAwait( false );
		}
	}
}
