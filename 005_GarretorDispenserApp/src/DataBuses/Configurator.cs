/*
 * Builds a UDP LAN transmitter and a binding-callback data bus from the "DataBus" configuration
 * section, then publishes the bus through DataBusInstance.DataBus. The same section is bound
 * twice: into Config for the transmitter and into DataBusConfig for the bus.
 */
using Garretor.DataBuses;
using Garretor.Distributed.ID;
using Garretor.Distributed.ID.SnowFlake;
using Garretor.LanBuses;
using Garretor.Logging;
using Garretor.TimeSetters;
using Microsoft.Extensions.Configuration;
using System;
using System.Linq;

namespace Garretor.DispenserApp.DataBuses
{
	/// <summary>
	/// 配置总线类
	/// </summary>
	[Obsolete]
	public static class Configurator
	{
		/// <summary>
		/// <para>
		/// 配置默认UDP总线
		/// section 'DataBus'
		/// sectionValue {Config}
		/// 
		/// section 'DataBus'
		/// sectionValue {DataBusConfig}
		/// </para>
		/// </summary>
		/// <param name="configuration"></param>
		public static void ConfigDataBus( this IConfiguration configuration )
		{
			Config setting = new Config();
			configuration.Bind( "DataBus", setting );
			// The first node marked current supplies the snowflake machine id; if no node is
			// marked, the generator below gets machine id 0.
			var currentNodeId = (byte?)setting.Nodes.FirstOrDefault( n => n.IsCurrent )?.NodeId;

			var transmitter = new UdpLanBus( config: setting, idGenerator: new SnowFlakeIDGenerator( machineId: (currentNodeId.HasValue ? currentNodeId.Value : (byte)0), datacenterId: 0 ),
				timeSetter: new TimerSetter(),
				LoggerFactory.Instance.CreateLogger<UdpLanBus>() );

			DataBusConfig dataBusConfig = new DataBusConfig();
			configuration.Bind( "DataBus", dataBusConfig );
			// Each call replaces the shared bus, and DataBusInstance.DataBus stays null until this
			// runs.
			DataBusInstance.DataBus = new DefaultBindingCallbackDataBus<DefaultNode>( dataBusConfig, new LanBusTransmitter<UdpLanBus, UdpNode>( transmitter )
				, logger: LoggerFactory.Instance.CreateLogger<DefaultBindingCallbackDataBus<DefaultNode>>() );
		}
	}
}
