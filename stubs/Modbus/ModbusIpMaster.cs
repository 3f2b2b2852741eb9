// Stand-in for the Modbus client library's TCP master (no NModbus package is served), written from the calls of
// 020 ModBus and 035 MDC3G and the Modbus TCP specification: one request, one reply on the caller's TcpClient
// (MBAP header, function codes 1-4); an exception reply throws SlaveException. The TcpClient's timeouts apply.
using System;
using System.Net.Sockets;
using Modbus.Utility;

namespace Modbus
{
    /// <summary>The slave answered a request with a Modbus exception reply.</summary>
    public class SlaveException : Exception
    {
        public SlaveException(byte functionCode, byte exceptionCode)
            : base(string.Format("Function code {0}: slave exception code {1}", functionCode, exceptionCode))
        {
        }
    }
}

namespace Modbus.Device
{
    public class ModbusIpMaster : IDisposable
    {
        /// <summary>Unit id sent by the reads that take none.</summary>
        private const byte DefaultUnit = 0;
        private readonly TcpClient m_Client;
        private ushort m_TransactionId;

        private ModbusIpMaster(TcpClient client)
        {
            m_Client = client;
        }

        public static ModbusIpMaster CreateIp(TcpClient tcpClient)
        {
            if (tcpClient == null)
                throw new ArgumentNullException(nameof(tcpClient));
            return new ModbusIpMaster(tcpClient);
        }

        public bool[] ReadCoils(ushort startAddress, ushort numberOfPoints) { return ReadCoils(DefaultUnit, startAddress, numberOfPoints); }
        public bool[] ReadCoils(byte slaveAddress, ushort startAddress, ushort numberOfPoints) { return MbapFrame.Bits(Read(slaveAddress, 1, startAddress, numberOfPoints), numberOfPoints); }
        public bool[] ReadInputs(ushort startAddress, ushort numberOfPoints) { return ReadInputs(DefaultUnit, startAddress, numberOfPoints); }
        public bool[] ReadInputs(byte slaveAddress, ushort startAddress, ushort numberOfPoints) { return MbapFrame.Bits(Read(slaveAddress, 2, startAddress, numberOfPoints), numberOfPoints); }
        public ushort[] ReadHoldingRegisters(ushort startAddress, ushort numberOfPoints) { return ReadHoldingRegisters(DefaultUnit, startAddress, numberOfPoints); }
        public ushort[] ReadHoldingRegisters(byte slaveAddress, ushort startAddress, ushort numberOfPoints) { return MbapFrame.Words(Read(slaveAddress, 3, startAddress, numberOfPoints), numberOfPoints); }
        public ushort[] ReadInputRegisters(ushort startAddress, ushort numberOfPoints) { return ReadInputRegisters(DefaultUnit, startAddress, numberOfPoints); }
        public ushort[] ReadInputRegisters(byte slaveAddress, ushort startAddress, ushort numberOfPoints) { return MbapFrame.Words(Read(slaveAddress, 4, startAddress, numberOfPoints), numberOfPoints); }

        /// <summary>Sends one read request and returns the reply's data bytes (after the byte count).</summary>
        private byte[] Read(byte unit, byte functionCode, ushort startAddress, ushort count)
        {
            NetworkStream stream = m_Client.GetStream();
            ushort transactionId = ++m_TransactionId;
            byte[] request = MbapFrame.Request(transactionId, unit, functionCode, startAddress, count);
            stream.Write(request, 0, request.Length);
            while (true)
            {
                byte[] header = MbapFrame.ReadExactly(stream, 7);
                int length = header[4] << 8 | header[5];
                if (length < 2)
                    throw new System.IO.IOException("Malformed Modbus TCP reply: length " + length);
                byte[] pdu = MbapFrame.ReadExactly(stream, length - 1);
                if ((header[0] << 8 | header[1]) != transactionId)
                    continue; // a late reply to an earlier request
                return MbapFrame.ReplyData(pdu, functionCode);
            }
        }

        public void Dispose()
        {
            m_Client.Close();
        }
    }
}

namespace Modbus.Utility
{
    /// <summary>Modbus TCP framing: the 7-byte MBAP header (transaction id, protocol 0, length, unit id) and the PDU.</summary>
    public static class MbapFrame
    {
        public static byte[] Request(ushort transactionId, byte unit, byte functionCode, ushort startAddress, ushort count)
        {
            return new byte[]
            {
                (byte)(transactionId >> 8), (byte)transactionId, 0, 0, 0, 6, unit,
                functionCode, (byte)(startAddress >> 8), (byte)startAddress, (byte)(count >> 8), (byte)count
            };
        }

        /// <summary>The data bytes of a read reply PDU; an exception reply (function code + 0x80) throws SlaveException.</summary>
        public static byte[] ReplyData(byte[] pdu, byte functionCode)
        {
            if (pdu[0] == (functionCode | 0x80))
                throw new SlaveException(functionCode, pdu.Length > 1 ? pdu[1] : (byte)0);
            if (pdu[0] != functionCode || pdu.Length < 2 || pdu[1] != pdu.Length - 2)
                throw new System.IO.IOException(string.Format("Unexpected Modbus reply to function code {0}", functionCode));
            byte[] data = new byte[pdu[1]];
            Array.Copy(pdu, 2, data, 0, data.Length);
            return data;
        }

        /// <summary>Bits packed eight a byte, the first in the lowest bit.</summary>
        public static bool[] Bits(byte[] data, int count)
        {
            if (data.Length < (count + 7) / 8)
                throw new System.IO.IOException("Modbus reply holds fewer bits than requested");
            bool[] bits = new bool[count];
            for (int i = 0; i < count; i++)
                bits[i] = (data[i / 8] & (1 << (i % 8))) != 0;
            return bits;
        }

        /// <summary>Registers, high byte first.</summary>
        public static ushort[] Words(byte[] data, int count)
        {
            if (data.Length < count * 2)
                throw new System.IO.IOException("Modbus reply holds fewer registers than requested");
            ushort[] words = new ushort[count];
            for (int i = 0; i < count; i++)
                words[i] = (ushort)(data[2 * i] << 8 | data[2 * i + 1]);
            return words;
        }

        public static byte[] ReadExactly(System.IO.Stream stream, int count)
        {
            byte[] buffer = new byte[count];
            for (int read = 0; read < count; )
            {
                int n = stream.Read(buffer, read, count - read);
                if (n == 0)
                    throw new System.IO.IOException("Modbus connection closed by the slave");
                read += n;
            }
            return buffer;
        }
    }
}
