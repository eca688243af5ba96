/*
 * Tests for the data bus. Two stations are configured from files in temp directories and talk over
 * loopback UDP: each must receive the other's bound bytes and notice when the peer stops.
 * Configuration must fail when a required file is absent. A bus fed through an in-memory
 * transmitter must store received data only for the other configured nodes.
 */
using Garretor.DataBuses;
using Garretor.DispenserApp;
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Xunit;

namespace DataBuses.Tests
{
    public class DataBusTests
    {
        /// <summary>
        /// Port 0 makes the system pick a free loopback port; the port is read and the socket is
        /// disposed before the bus binds it.
        /// </summary>
        static int FreePort()
        {
            using (var u = new UdpClient(new IPEndPoint(IPAddress.Loopback, 0)))
                return ((IPEndPoint)u.Client.LocalEndPoint).Port;
        }

        /// <summary>
        /// Each call writes an empty NLog config and an appsettings.json listing both loopback
        /// nodes into a new unique directory, and current picks which node is marked IsCurrent.
        /// </summary>
        static string Station(int current, int port1, int port2)
        {
            var dir = Path.Combine(Path.GetTempPath(), "databus-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            File.WriteAllText(Path.Combine(dir, "NLog.config"), "<nlog/>");
            File.WriteAllText(Path.Combine(dir, "appsettings.json"), $@"{{ ""DataBus"": {{ ""SendInterval"": 20, ""OfflineTimeout"": 500, ""Nodes"": [
  {{ ""NodeId"": 1, ""Name"": ""Station1"", ""IsCurrent"": {(current == 1 ? "true" : "false")}, ""IP"": ""127.0.0.1"", ""Port"": {port1} }},
  {{ ""NodeId"": 2, ""Name"": ""Station2"", ""IsCurrent"": {(current == 2 ? "true" : "false")}, ""IP"": ""127.0.0.1"", ""Port"": {port2} }} ] }} }}");
            return dir;
        }

        /// <summary>
        /// Config reads the files in dir before ConfigDataBus builds the bus, which is then read
        /// back from DataBusInstance.DataBus.
        /// </summary>
        static IBindingCallbackDataBus<DefaultNode> Start(string dir)
        {
            IAppBuilder builder = new DefaultAppBuilder();
            builder.Config(new string[0], dir);
            builder.ConfigDataBus();
            return DataBusInstance.DataBus;
        }

        /// <summary>
        /// Polls every 20 ms until the deadline and checks once more after it, so a condition that
        /// turns true during the last sleep still passes.
        /// </summary>
        static bool WaitFor(Func<bool> condition, int ms = 5000)
        {
            var end = DateTime.UtcNow.AddMilliseconds(ms);
            while (DateTime.UtcNow < end)
            {
                if (condition()) return true;
                Thread.Sleep(20);
            }
            return condition();
        }

        [Fact]
        public void StationsShareTheirDataAndSeeAPeerGoOffLine()
        {
            int p1 = FreePort(), p2 = FreePort();
            var bus1 = Start(Station(1, p1, p2));
            var bus2 = Start(Station(2, p1, p2));
            try
            {
                var data = new byte[] { 1, 0, 2, 0, 3, 0, 4, 0, 42, 7 };
                bus1.Bind(() => data);
                bus2.Bind(() => new byte[] { 9 });
                // This is station 2's view of node 1, which is not current because station 2's
                // config marks node 2 as current.
                var seen = bus2.Nodes.Single(n => n.NodeId == 1);
                Assert.False(seen.IsCurrent);
                Assert.True(WaitFor(() => seen.OnLine && seen.GetData().SequenceEqual(data)));
                Assert.True(bus2.Nodes.Single(n => n.IsCurrent).GetData().SequenceEqual(new byte[] { 9 }));

                // Once bus1 is disposed it stops sending, so node 1 must go offline in bus2's
                // view; the finally block disposes bus1 again, so Dispose has to tolerate a second
                // call.
                bus1.Dispose();
                Assert.True(WaitFor(() => !seen.OnLine));
            }
            finally
            {
                bus1.Dispose();
                bus2.Dispose();
            }
        }

        [Fact]
        public void ConfigRefusesToStartWithoutItsFiles()
        {
            var dir = Station(1, FreePort(), FreePort());
            File.Delete(Path.Combine(dir, "appsettings.json"));
            // Assert.Throws needs exactly Exception, not a subtype, and the message must name the
            // missing file.
            var e = Assert.Throws<Exception>(() => new DefaultAppBuilder().Config(new string[0], dir));
            Assert.Contains("appsettings.json", e.Message);

            dir = Station(1, FreePort(), FreePort());
            File.Delete(Path.Combine(dir, "NLog.config"));
            e = Assert.Throws<Exception>(() => new DefaultAppBuilder().Config(new string[0], dir));
            Assert.Contains("NLog.config", e.Message);
        }

        /// <summary>
        /// SendData reports success without sending anything, and Raise injects a packet as if node
        /// id had sent it.
        /// </summary>
        class Loop : ITransmitter
        {
            public event EventHandler<DataBusPacket> NewData;
            public System.Threading.Tasks.Task<bool> SendData(DataBusPacket packet) => System.Threading.Tasks.Task.FromResult(true);
            public void Raise(int id, byte[] bytes) => NewData?.Invoke(this, new DataBusPacket(id, new ArraySegment<byte>(bytes)));
        }

        [Fact]
        public void ABusKeepsOnlyOtherNodesData()
        {
            var config = new DataBusConfig { OfflineTimeout = 1000 };
            config.Nodes.Add(new Garretor.LanBuses.NodeConfig { NodeId = 1, IsCurrent = true });
            config.Nodes.Add(new Garretor.LanBuses.NodeConfig { NodeId = 2 });
            var loop = new Loop();
            var bus = new DefaultBindingCallbackDataBus<DefaultNode>(config, loop, null);
            bus.Bind(() => new byte[] { 5 });
            // Neither the packet claiming the current node's id nor the one from unconfigured node
            // 3 may change state: node 1 keeps its bound bytes and node 2 stays offline until its
            // own packet arrives.
            loop.Raise(1, new byte[] { 6 });
            loop.Raise(3, new byte[] { 7 });
            Assert.Equal(new byte[] { 5 }, bus.Nodes.Single(n => n.NodeId == 1).GetData());
            Assert.False(bus.Nodes.Single(n => n.NodeId == 2).OnLine);
            loop.Raise(2, new byte[] { 8 });
            Assert.Equal(new byte[] { 8 }, bus.Nodes.Single(n => n.NodeId == 2).GetData());
            Assert.True(bus.Nodes.Single(n => n.NodeId == 2).OnLine);
            bus.Dispose();
        }
    }
}
