using Modbus;
using Modbus.Device;
using Predator.Policies;
using System;
using System.IO.Ports;
using System.Net.Sockets;

namespace ModBusComponent.Device
{
    /// <summary>
    /// Modbus TCP master
    /// </summary>
    public class IPDevice : IModBusDevice
    {
        /// <summary>
        /// Raised by OnLogTrace with connection, dispose and per-read trace messages, and never for
        /// failed reads.
        /// </summary>
        public event EventHandler<LogEventArgs> UnderlyingTraceError;
        /// <summary>
        /// Raised by OnLogError only when a coil, input or register read throws.
        /// </summary>
        public event EventHandler<LogEventArgs> UnderlyingLogError;

        private ModbusIpMaster m_IPMaster;

        private byte? m_UnitID = null;
        private bool m_HasOddAddressing = false;

        /// <summary>
        /// One counter shared by all four read methods, so they all govern the "Odd addressing is
        /// enabled" trace together.
        /// </summary>
        private DoOnlyCount m_OddReporting = new DoOnlyCount(1);

        /// <summary>
        /// Does nothing when no handler is attached or the message is null or empty.
        /// </summary>
        protected void OnLogError(string message)
        {
            if (UnderlyingLogError == null ||
                string.IsNullOrEmpty(message))
                return;

            UnderlyingLogError(this, new LogEventArgs(message));
        }

        protected void OnLogTrace(string message)
        {
            if (UnderlyingTraceError == null ||
                string.IsNullOrEmpty(message))
                return;

            UnderlyingTraceError(this, new LogEventArgs(message));
        }

        /// <summary>
        /// Connect the IP Master device
        /// </summary>
        /// <param name="hostname">IP Address (xxx.xxx.xxx.xxx)</param>
        /// <param name="port">Port (usually 502)</param>
        /// <param name="timeoutInSeconds">Timeout in seconds</param>
        /// <returns></returns>
        public bool Connect(string hostname, int port = 502, uint timeoutInSeconds = 60, bool oddAddressing = false, byte? unitID = null)
        {
            // Connect returns false instead of throwing. The exception message goes only to the
            // trace event, not the error event.
            try
            {
                m_UnitID = unitID;
                // Cleared first so the catch block disposes only a master created by this call.
                m_IPMaster = null;

                m_HasOddAddressing = oddAddressing;

                TcpClient client = new TcpClient(hostname, port);
                // Seconds are turned into the milliseconds TcpClient expects. For example, 60
                // gives 60000.
                client.ReceiveTimeout = (int)timeoutInSeconds * 1000;
                client.SendTimeout = (int)timeoutInSeconds * 1000;

                // Each later read goes through this master, so every read method needs a
                // successful Connect first.
                m_IPMaster = ModbusIpMaster.CreateIp(client);
            }
            catch (Exception ex)
            {
                if (m_IPMaster != null)
                    m_IPMaster.Dispose();

                OnLogTrace(string.Format("Error on connection. Message: {0}", ex.Message));

                return false;
            }

            return true;
        }

        /// <summary>
        /// Disconnect the IP Master device
        /// </summary>
        /// <returns></returns>
        public bool Disconnect()
        {
            // Before any Connect, m_IPMaster is null, so the dispose throws and is caught, and
            // this returns false.
            try
            {
                m_IPMaster.Dispose();
            }
            catch(Exception ex)
            {
                OnLogTrace(string.Format("Error on dispose. Message: {0}", ex.Message));
                return false;
            }

            return true;
        }

        /// <summary>
        /// Read a coil (read-only)
        /// </summary>
        /// <param name="address"></param>
        /// <returns></returns>
        public bool? ReadCoil(ushort address)
        {
            bool[] result;

            ushort count = 1;
            ushort index = 0;

            try
            {
                // With odd addressing, two items are always requested. An even address is moved
                // down by one, and the second item is returned. For example, address 4 reads items
                // 3 and 4 and returns item 4. An odd address such as 5 reads 5 and 6 and returns
                // item 5.
                if (m_HasOddAddressing)
                {
                    count = 2;
                    if (address % 2 == 0)
                    {
                        address--;
                        index = 1;
                    }

                    // Goes through m_OddReporting rather than logging on every read, which would
                    // repeat this trace on each call.
                    m_OddReporting.Apply(delegate
                    {
                        OnLogTrace(String.Format(@"Odd addressing is enabled"));
                        return;
                    });
                }

                // With no unit id, the NModbus overload without a slave address is used. With one,
                // every request is sent to that unit.
                if (m_UnitID != null)
                {
                    OnLogTrace(string.Format("Coil read. UnitID: '{0}'. Address: '{1}'.", m_UnitID, address));
                    result = m_IPMaster.ReadCoils(m_UnitID.Value, address, count);
                }
                else
                {
                    OnLogTrace(string.Format("Coil read. Address: '{0}'.", address));
                    result = m_IPMaster.ReadCoils(address, count);
                }
            }
            catch(Exception ex)
            {
                OnLogError(String.Format("Error on Coil Read. Address: {0}, Message {1} ", address, ex.Message));
                return null;
            }

            // Indexed outside the try, so a short result array throws to the caller instead of
            // producing null.
            return result[index];
        }

        /// <summary>
        /// Read a ushort coming from Input Register. UG 34/1999
        /// </summary>
        /// <param name="address"></param>
        /// <returns></returns>
        private ushort? ReadInputRegister(ushort address)
        {
            ushort[] result;

            ushort count = 1;
            ushort index = 0;

            try
            {
                // Same odd addressing shift as ReadCoil: an even address reads the pair that
                // starts one lower and returns the second register.
                if (m_HasOddAddressing)
                {
                    count = 2;
                    if (address % 2 == 0)
                    {
                        address--;
                        index = 1;
                    }

                    m_OddReporting.Apply(delegate
                    {
                        OnLogTrace(String.Format(@"Odd addressing is enabled"));
                        return;
                    });
                }

                if (m_UnitID != null)
                {
                    OnLogTrace(string.Format("Input register read. UnitID: '{0}'. Address: '{1}'.", m_UnitID, address));
                    result = m_IPMaster.ReadInputRegisters(m_UnitID.Value, address, count);
                }
                else
                {
                    OnLogTrace(string.Format("Input register read. UnitID: '{0}'. Address: '{1}'.", m_UnitID, address));
                    result = m_IPMaster.ReadInputRegisters(address, count);
                }

                // Indexed inside the try, so a short result array is logged and returns null.
                return result[index];
            }
            catch(Exception ex)
            {
                OnLogError(String.Format("Error on Input Register Read. Address: {0}, Message {1} ", address, ex.Message));
                return null;
            }
        }

        /// <summary>
        /// Read an Input (read-only: can be a sensor)
        /// </summary>
        /// <param name="address"></param>
        /// <returns></returns>
        public bool? ReadInput(ushort address)
        {
            bool[] result;

            ushort count = 1;
            ushort index = 0;

            try
            {
                if (m_HasOddAddressing)
                {
                    count = 2;
                    if (address % 2 == 0)
                    {
                        address--;
                        index = 1;
                    }

                    m_OddReporting.Apply(delegate
                    {
                        OnLogTrace(String.Format(@"Odd addressing is enabled"));
                        return;
                    });
                }

                if (m_UnitID != null)
                {
                    OnLogTrace(string.Format("Input read. UnitID: '{0}'. Address: '{1}'.", m_UnitID, address));
                    result = m_IPMaster.ReadInputs(m_UnitID.Value, address, count);
                }
                else
                {
                    OnLogTrace(string.Format("Input read. Address: '{0}'.", address));
                    result = m_IPMaster.ReadInputs(address, count);
                }
            }
            catch(Exception ex)
            {
                OnLogError(String.Format("Error on Inputs read. Address: {0}, Message {1} ", address, ex.Message));

                return null;
            }

            return result[index];
        }

        /// <summary>
        /// Read a register coming from Holding Register (i.e. parameter). UG 34/1999
        /// </summary>
        /// <param name="address"></param>
        /// <returns></returns>
        private ushort? ReadHoldingRegister(ushort address)
        {
            ushort[] result;

            ushort count = 1;
            ushort index = 0;

            try
            {

                if (m_HasOddAddressing)
                {
                    count = 2;
                    if (address % 2 == 0)
                    {
                        address--;
                        index = 1;
                    }

                    m_OddReporting.Apply(delegate
                    {
                        OnLogTrace(String.Format(@"Odd addressing is enabled"));
                        return;
                    });
                }

                if (m_UnitID != null)
                {
                    OnLogTrace(string.Format("Holding register read. UnitID: '{0}'. Address: '{1}'.", m_UnitID, address));
                    result = m_IPMaster.ReadHoldingRegisters(m_UnitID.Value, address, count);
                }
                else
                {
                    OnLogTrace(string.Format("Holding register read. Address: '{0}'.", address));
                    result = m_IPMaster.ReadHoldingRegisters(address, count);
                }

                return result[index];
            }
            catch(Exception ex)
            {
                OnLogError(String.Format("Error on Holding Register read. Address: {0}, Message {1} ", address, ex.Message));

                return null;
            }
        }

        /// <summary>
        /// Read a double word from register. UG 34/1999
        /// </summary>
        /// <param name="address"></param>
        /// <returns></returns>
        public DoubleWordReadResult ReadDoubleWord(ushort address, ModBusRequestType requestType)
        {
            // Both tokens stay 0 when requestType is neither register kind. Then no read is made
            // and the result reports success with zero words.
            ushort? receivedToken1 = new ushort?(0);
            ushort? receivedToken2 = new ushort?(0);

            // The cast wraps, so 65535 pairs with address 0.
            ushort address2 = (ushort)(address + 1);

            if (requestType == ModBusRequestType.HoldingRegister)
            {
                // These are two separate requests, so the pair is not read atomically. The device
                // may change one word between the reads.
                receivedToken1 = ReadHoldingRegister(address);
                receivedToken2 = ReadHoldingRegister(address2);
            }
            else if (requestType == ModBusRequestType.InputRegister)
            {
                receivedToken1 = ReadInputRegister(address);
                receivedToken2 = ReadInputRegister(address2);
            }

            // A failure of either read discards both words.
            if (receivedToken1 == null || receivedToken2 == null)
                return new DoubleWordReadResult(false, 0, 0);

            return new DoubleWordReadResult(true, receivedToken1.Value, receivedToken2.Value);
        }

        /// <summary>
        /// Read a string (HIGH-LOW)
        /// </summary>
        /// <param name="address"></param>
        /// <param name="requestType"></param>
        /// <returns></returns>
        public string ReadStringHL(ushort address, ModBusRequestType requestType)
        {
            // Each register yields up to two characters, high byte first. For example, 0x4142 adds
            // "AB".
            ushort? received = new ushort?(0);
            bool stopFound = false;
            string result = String.Empty;

            // The loop ends when a zero byte is met. Each byte becomes one char by its numeric
            // value, with no text encoding applied.
            do
            {
                if (requestType == ModBusRequestType.HoldingRegister)
                {
                    received = ReadHoldingRegister(address);
                }
                else if (requestType == ModBusRequestType.InputRegister)
                {
                    received = ReadInputRegister(address);
                }

                if (received == null)
                    return null;

                //Settings are read erroneously. We must avoid reading MSB due "0" inside what we see as a string.
                byte bh = (byte)(received >> 8);

                // A zero high byte ends the string before the low byte is looked at, so 0x0041
                // returns without adding "A".
                if (bh == 0x00)
                    return result;

                result = result + (char)bh;

                byte bl = (byte)(received & 0x00FF);
                // A zero low byte ends the string after the high byte is kept. For example, 0x4100
                // adds "A" and stops.
                if (bl == 0x00)
                    return result;

                result = result + (char)bl;

                if (address + 1 == 0)
                    stopFound = true;
                address++;
            }
            while (!stopFound);

            return result;
        }

        /// <summary>
        /// Read a string (LOW-HIGH)
        /// </summary>
        /// <param name="address"></param>
        /// <param name="requestType"></param>
        /// <returns></returns>
        public string ReadStringLH(ushort address, ModBusRequestType requestType)
        {
            ushort? received = new ushort?(0);
            bool stopFound = false;
            string result = String.Empty;

            do
            {
                if (requestType == ModBusRequestType.HoldingRegister)
                {
                    received = ReadHoldingRegister(address);
                }
                else if (requestType == ModBusRequestType.InputRegister)
                {
                    received = ReadInputRegister(address);
                }

                if (received == null)
                    return null;

                // Low byte first. For example, 0x4142 adds "BA".
                byte bl = (byte)(received & 0x00FF);
                if (bl == 0x00)
                    return result;

                result = result + (char)bl;

                byte bh = (byte)(received >> 8);
                if (bh == 0x00)
                    return result;

                result = result + (char)bh;

                if (address + 1 == 0)
                    stopFound = true;
                address++;
            }
            while (!stopFound);

            return result;
        }

        /// <summary>
        /// Returns the upper 8 bits of one register, or null when the read fails. For example,
        /// 0x02C0 gives 0x02.
        /// </summary>
        public byte? ReadHighByte(ushort address, ModBusRequestType requestType)
        {
            ushort? received = new ushort?(0);

            if (requestType == ModBusRequestType.HoldingRegister)
            {
                received = ReadHoldingRegister(address);
            }
            else if (requestType == ModBusRequestType.InputRegister)
            {
                received = ReadInputRegister(address);
            }

            if (received == null)
                return null;

            byte h = (byte)(received >> 8);

            return h;
        }

        /// <summary>
        /// Returns the lower 8 bits of one register, or null when the read fails.
        /// </summary>
        public byte? ReadLowByte(ushort address, ModBusRequestType requestType)
        {
            ushort? received = new ushort?(0);

            if (requestType == ModBusRequestType.HoldingRegister)
            {
                received = ReadHoldingRegister(address);
            }
            else if (requestType == ModBusRequestType.InputRegister)
            {
                received = ReadInputRegister(address);
            }

            if (received == null)
                return null;

            // The ushort is widened to int, so the shifts leave the value unchanged. The byte cast
            // alone keeps the low 8 bits. For example, 0x02C0 gives 0xC0.
            byte l = (byte)((received << 8) >> 8);

            return l;
        }

        /// <summary>
        /// Read float (ABCD)
        /// </summary>
        /// <param name="address"></param>
        /// <param name="requestType"></param>
        /// <returns></returns>
        public float? ReadFloatHL(ushort address, ModBusRequestType requestType)
        {
            // All four float readers return null if either register read fails. Any other request
            // type decodes two zero words, which gives 0.
            ushort? receivedToken1 = new ushort?(0);
            ushort? receivedToken2 = new ushort?(0);

            ushort address2 = (ushort)(address + 1);

            if (requestType == ModBusRequestType.HoldingRegister)
            {
                receivedToken1 = ReadHoldingRegister(address);
                receivedToken2 = ReadHoldingRegister(address2);
            }
            else if (requestType == ModBusRequestType.InputRegister)
            {
                receivedToken1 = ReadInputRegister(address);
                receivedToken2 = ReadInputRegister(address2);
            }

            if (receivedToken1 == null || receivedToken2 == null)
                return null;

            //4 bytes
            //little byte is "lsb byte 3".."lsb-byte0" in underneath
            //              four bytes are "02c0e35c" must be used, stop bits excluded
            //receivedToken1
            //         1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            //       low byte/ms   high byte / ls
            //       02/57         c0/140
            byte[] littleByte = new byte[4];
            // BitConverter.ToSingle reads littleByte in machine order. On a little endian host,
            // index 0 is the least significant byte. With token1 = 0x1234 and token2 = 0x5678, the
            // bytes are 12 34 56 78, which gives bit pattern 0x78563412.
            littleByte[0] = (byte)((receivedToken1 >> 8));
            //receivedToken1
            //    1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            //  low byte/ms   high byte / ls
            //   02/57         c0/140
            littleByte[1] = (byte)((receivedToken1 << 8) >> 8);
            //
            //
            //receivedToken2
            //   1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            // low byte/ms   high byte / ls
            //e3/227         5c/92
            littleByte[2] = (byte)((receivedToken2 >> 8));
            //receivedToken2
            //   1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            // low byte/ms   high byte / ls
            //e3/227         5c/92
            littleByte[3] = (byte)((receivedToken2 << 8) >> 8);

            //load little endian bytes
            float result = BitConverter.ToSingle(littleByte, 0);
            // No NaN or infinity check is made. Any bit pattern is returned as it decodes.
            return result;
        }

        /// <summary>
        /// Read float (CDAB)
        /// </summary>
        /// <returns></returns>
        public float? ReadFloatHLReverse(ushort address, ModBusRequestType requestType)
        {
            ushort? receivedToken1 = new ushort?(0);
            ushort? receivedToken2 = new ushort?(0);

            ushort address2 = (ushort)(address + 1);

            if (requestType == ModBusRequestType.HoldingRegister)
            {
                receivedToken1 = ReadHoldingRegister(address);
                receivedToken2 = ReadHoldingRegister(address2);
            }
            else if (requestType == ModBusRequestType.InputRegister)
            {
                receivedToken1 = ReadInputRegister(address);
                receivedToken2 = ReadInputRegister(address2);
            }

            if (receivedToken1 == null || receivedToken2 == null)
                return null;

            //4 bytes
            //little byte is "lsb byte 3".."lsb-byte0" in underneath
            //              four bytes are "02c0e35c" must be used, stop bits excluded
            //
            //
            //receivedToken2
            //   1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            // low byte/ms   high byte / ls
            //e3/227         5c/92
            byte[] littleByte = new byte[4];
            // With token1 = 0x1234 and token2 = 0x5678, the bytes are 78 56 34 12. On a little
            // endian host this is bit pattern 0x12345678, so the first register holds the high
            // word, most significant byte first.
            littleByte[0] = (byte)((receivedToken2 << 8) >> 8);
            //receivedToken2
            //   1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            // low byte/ms   high byte / ls
            //e3/227         5c/92
            littleByte[1] = (byte)((receivedToken2 >> 8));
            //receivedToken1
            //   1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            // low byte/ms   high byte / ls
            //e3/227         5c/92
            littleByte[2] = (byte)((receivedToken1 << 8) >> 8);
            //
            //
            //receivedToken1
            //         1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            //       low byte/ms   high byte / ls
            //       02/57         c0/140
            littleByte[3] = (byte)((receivedToken1 >> 8));

            //load little endian bytes
            float result = BitConverter.ToSingle(littleByte, 0);
            return result;
        }

        /// <summary>
        /// Read float (BADC)
        /// </summary>
        /// <returns></returns>
        public float? ReadFloatLH(ushort address, ModBusRequestType requestType)
        {
            ushort? receivedToken1 = new ushort?(0);
            ushort? receivedToken2 = new ushort?(0);

            ushort address2 = (ushort)(address + 1);

            if (requestType == ModBusRequestType.HoldingRegister)
            {
                receivedToken1 = ReadHoldingRegister(address);
                receivedToken2 = ReadHoldingRegister(address2);
            }
            else if (requestType == ModBusRequestType.InputRegister)
            {
                receivedToken1 = ReadInputRegister(address);
                receivedToken2 = ReadInputRegister(address2);
            }

            if (receivedToken1 == null || receivedToken2 == null)
                return null;

            //4 bytes
            //little byte is "lsb byte 3".."lsb-byte0" in underneath
            //              four bytes are "02c0e35c" must be used, stop bits excluded
            //              four bytes are "57c0a3e2" must be used, stop bits excluded
            //receivedToken1
            //         1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            //       low byte/ms   high byte / ls
            //       02/02         e3/57
            byte[] littleByte = new byte[4];
            // With token1 = 0x1234 and token2 = 0x5678, the bytes are 34 12 78 56. On a little
            // endian host this is bit pattern 0x56781234.
            littleByte[0] = (byte)((receivedToken1 << 8) >> 8);
            //receivedToken1
            //         1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            //       low byte/ms   high byte / ls
            //       c0/c0         a3/e2
            //receivedToken2
            //         1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            //       low byte/ms   high byte / ls
            //       57/57         e2/2
            littleByte[1] = (byte)((receivedToken1 >> 8));
            //receivedToken2
            //         1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            //       low byte/ms   high byte / ls
            //       57/57         e2/02
            littleByte[2] = (byte)((receivedToken2 << 8) >> 8);
            //receivedToken2
            //         1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            //       low byte/ms   high byte / ls
            //       57/c0         e2/e3
            littleByte[3] = (byte)((receivedToken2 >> 8));

            //load little endian bytes
            float result = BitConverter.ToSingle(littleByte, 0);
            return result;
        }

        /// <summary>
        /// Read float (DCBA)
        /// </summary>
        /// <returns></returns>
        public float? ReadFloatLHReverse(ushort address, ModBusRequestType requestType)
        {
            ushort? receivedToken1 = new ushort?(0);
            ushort? receivedToken2 = new ushort?(0);

            ushort address2 = (ushort)(address + 1);

            if (requestType == ModBusRequestType.HoldingRegister)
            {
                receivedToken1 = ReadHoldingRegister(address);
                receivedToken2 = ReadHoldingRegister(address2);
            }
            else if (requestType == ModBusRequestType.InputRegister)
            {
                receivedToken1 = ReadInputRegister(address);
                receivedToken2 = ReadInputRegister(address2);
            }

            if (receivedToken1 == null || receivedToken2 == null)
                return null;

            //4 bytes
            //little byte is "lsb byte 3".."lsb-byte0" in underneath
            //              four bytes are "02c0e35c" must be used, stop bits excluded
            //              four bytes are "579a3be2" must be used, stop bits excluded
            //receivedToken2
            //   1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            // low byte/ms   high byte / ls
            //e3/227         5c/92
            byte[] littleByte = new byte[4];
            // With token1 = 0x1234 and token2 = 0x5678, the bytes are 56 78 12 34. On a little
            // endian host this is bit pattern 0x34127856.
            littleByte[0] = (byte)((receivedToken2 >> 8));
            //receivedToken2
            //   1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            // low byte/ms   high byte / ls
            //e3/227         5c/92
            littleByte[1] = (byte)((receivedToken2 << 8) >> 8);
            //receivedToken1
            //         1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            //       low byte/ms   high byte / ls
            //       02/57         c0/140
            littleByte[2] = (byte)((receivedToken1 >> 8));
            //
            //
            //receivedToken1
            //         1  0  9  8 | 7  6  5  4 | 3  2  1  0 <= lsb bits order
            //       low byte/ms   high byte / ls
            //       02/57         c0/140
            littleByte[3] = (byte)((receivedToken1 << 8) >> 8);

            //load little endian bytes
            float result = BitConverter.ToSingle(littleByte, 0);
            return result;
        }

        /// <summary>
        /// Read ushort coming from Holding Register (i.e. parameter). UG 34/1999
        /// </summary>
        /// <param name="address"></param>
        /// <returns>ushort</returns>
        public WordReadResult ReadWord(ushort address, ModBusRequestType requestType)
        {
            // A request type other than the two register kinds leaves received at 0 and reports
            // success with word 0.
            ushort? received = new ushort?(0);

            if (requestType == ModBusRequestType.HoldingRegister)
            {
                received = ReadHoldingRegister(address);
            }
            else if (requestType == ModBusRequestType.InputRegister)
            {
                received = ReadInputRegister(address);
            }

            if (received == null)
                return new WordReadResult(false, 0);

            return new WordReadResult(true, received.Value);
        }

        /// <summary>
        /// Read Double (ABCD)
        /// </summary>
        /// <param name="address"></param>
        /// <param name="requestType">requestType</param>
        /// <returns></returns>
        public Double? ReadDoubleHL(ushort address, ModBusRequestType requestType)
        {
            ushort? received1 = new ushort?(0);
            ushort? received2 = new ushort?(0);
            ushort? received3 = new ushort?(0);
            ushort? received4 = new ushort?(0);

            // Each cast wraps past 65535. The four words are fetched as four separate requests, so
            // they are not read atomically.
            ushort address2 = (ushort)(address + 1);
            ushort address3 = (ushort)(address + 2);
            ushort address4 = (ushort)(address + 3);

            if (requestType == ModBusRequestType.HoldingRegister)
            {
                received1 = ReadHoldingRegister(address);
                received2 = ReadHoldingRegister(address2);
                received3 = ReadHoldingRegister(address3);
                received4 = ReadHoldingRegister(address4);
            }
            else if (requestType == ModBusRequestType.InputRegister)
            {
                received1 = ReadInputRegister(address);
                received2 = ReadInputRegister(address2);
                received3 = ReadInputRegister(address3);
                received4 = ReadInputRegister(address4);
            }

            // Any single failed read makes the whole double null.
            if (received1 == null || received2 == null || received3 == null || received4 == null)
                return null;

            //4 bytes
            //little byte is "lsb byte 3".."lsb-byte0" in underneath
            //              four *received* bytes are "401c57025c92e33a" must be used, *true* 8 bytes excluded
            byte[] littleByte = new byte[8];
            // On a little endian host, index 0 is the least significant byte. With words 0x0102,
            // 0x0304, 0x0506 and 0x0708, the bytes are 01 02 03 04 05 06 07 08, which gives bit
            // pattern 0x0807060504030201.
            littleByte[0] = (byte)((received1 >> 8));
            littleByte[1] = (byte)((received1 << 8) >> 8);
            littleByte[2] = (byte)((received2 >> 8));
            littleByte[3] = (byte)((received2 << 8) >> 8);
            littleByte[4] = (byte)((received3 >> 8));
            littleByte[5] = (byte)((received3 << 8) >> 8);
            littleByte[6] = (byte)((received4 >> 8));
            littleByte[7] = (byte)((received4 << 8) >> 8);

            //load little endian bytes
            double result = BitConverter.ToDouble(littleByte, 0);
            return result;
        }

        /// <summary>
        /// Read Double (BADC)
        /// </summary>
        /// <param name="address"></param>
        /// <param name="requestType">requestType</param>
        /// <returns></returns>
        public Double? ReadDoubleLH(ushort address, ModBusRequestType requestType)
        {
            ushort? received1 = new ushort?(0);
            ushort? received2 = new ushort?(0);
            ushort? received3 = new ushort?(0);
            ushort? received4 = new ushort?(0);

            ushort address2 = (ushort)(address + 1);
            ushort address3 = (ushort)(address + 2);
            ushort address4 = (ushort)(address + 3);

            if (requestType == ModBusRequestType.HoldingRegister)
            {
                received1 = ReadHoldingRegister(address);
                received2 = ReadHoldingRegister(address2);
                received3 = ReadHoldingRegister(address3);
                received4 = ReadHoldingRegister(address4);
            }
            else if (requestType == ModBusRequestType.InputRegister)
            {
                received1 = ReadInputRegister(address);
                received2 = ReadInputRegister(address2);
                received3 = ReadInputRegister(address3);
                received4 = ReadInputRegister(address4);
            }

            if (received1 == null || received2 == null || received3 == null || received4 == null)
                return null;

            //4 bytes
            //little byte is "lsb byte 3".."lsb-byte0" in underneath
            //              four *received* bytes are "1c40025c57e32a3e" must be used, *true* 8 bytes excluded
            byte[] littleByte = new byte[8];
            // With words 0x0102, 0x0304, 0x0506 and 0x0708, the bytes are 02 01 04 03 06 05 08 07.
            // On a little endian host this is bit pattern 0x0708050603040102.
            littleByte[0] = (byte)((received1 << 8) >> 8);
            littleByte[1] = (byte)((received1 >> 8));
            littleByte[2] = (byte)((received2 << 8) >> 8);
            littleByte[3] = (byte)((received2 >> 8));
            littleByte[4] = (byte)((received3 << 8) >> 8);
            littleByte[5] = (byte)((received3 >> 8));
            littleByte[6] = (byte)((received4 << 8) >> 8);
            littleByte[7] = (byte)((received4 >> 8));

            //load little endian bytes
            double result = BitConverter.ToDouble(littleByte, 0);
            return result;
        }
    }
}
