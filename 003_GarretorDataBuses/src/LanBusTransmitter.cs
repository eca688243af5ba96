/*
 * Bridges a LAN bus to data-bus packets: each frame is a four-byte packet id followed by the
 * payload, written when sending and split apart again when bus data arrives.
 */
using Garretor.LanBuses;
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading.Tasks;

namespace Garretor.DataBuses
{
    public class LanBusTransmitter<TLanBus, TNode> : ITransmitter
        where TLanBus : ILanBus<TNode>
        where TNode : INode
    {
        private readonly TLanBus _lanBus;

        public LanBusTransmitter(TLanBus lanBus)
        {
            Check.NotNull(lanBus, nameof(lanBus));

            _lanBus = lanBus;
            // Incoming bus data is relayed as packets from construction onward.
            _lanBus.NewData += LanBus_NewData;
        }

        private void LanBus_NewData(object sender, IReceiveResult<TNode> e)
        {
            // A frame with no buffer or under four bytes cannot hold an id, so it is dropped
            // without raising NewData.
            if (e.Data.Array == null || e.Data.Count < sizeof(int))
                return;

            int id = BitConverter.ToInt32(e.Data.Array, e.Data.Offset);
            // For a 10-byte frame at offset 0, the id comes from bytes 0–3 and the payload segment
            // is offset 4, count 6, over the same buffer.
            ArraySegment<byte> bytes = new ArraySegment<byte>(e.Data.Array, e.Data.Offset+4, e.Data.Count-4);
            DataBusPacket packet = new DataBusPacket(id,bytes);
            NewData?.Invoke(this,packet);
        }

        public event EventHandler<DataBusPacket> NewData;

        public async Task<bool> SendData(DataBusPacket packet)
        {
            // The id is written in the machine's byte order, the same order ToInt32 reads on
            // receive.
            byte[] bytes = BitConverter.GetBytes(packet.Id);
            byte[] data = new byte[bytes.Length + packet.Bytes.Count];
            Array.Copy(bytes, 0, data, 0, bytes.Length);

            // The payload follows the id, so a 6-byte payload yields a 10-byte frame.
            Array.Copy(packet.Bytes.Array, packet.Bytes.Offset, data, bytes.Length, packet.Bytes.Count);

            using MemoryStream stream = new MemoryStream(data);

            return await _lanBus.Send(stream);
        }
    }
}
