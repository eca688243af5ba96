using Garretor.DataBuses;

namespace Garretor.DispenserApp
{
	/// <summary>
	/// 全局数据总线
	/// </summary>
	public static class DataBusInstance
	{
		/// <summary>
		/// 数据总线
		/// </summary>
		public static IBindingCallbackDataBus<DefaultNode> DataBus { get; internal set; }
	}
}
