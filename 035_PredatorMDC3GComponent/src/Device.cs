using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Sockets;
using Modbus;
using Modbus.Device;

namespace PredatorMDC3GComponent
{
    public class Device
    {
        /// <summary>
        /// First coil address for the block of 25 read by ReadCoils, covering addresses 8266 to
        /// 8290.
        /// </summary>
        private ushort InitialCoilAddress = 8266;
        /// <summary>
        /// Start of the two holding registers read, addresses 528 and 529.
        /// </summary>
        private ushort InitialHoldingAddress = 528;
        private ModbusIpMaster m_Master;

        public Device(){}


        #region Events
        /// <summary>
        /// Event triggered when a trace log is raised for an error in the underlying Modbus4 library.
        /// </summary>
        public event EventHandler<LogEventArgs> UnderlyingTraceError;
        /// <summary>
        /// Event triggered when an error log is raised for an error in the underlying Modbus4 library.
        /// </summary>
        public event EventHandler<LogEventArgs> UnderlyingLogError;


        /// <summary>
        /// Handles the exception events.
        /// </summary>
        /// <param name="message"></param>
        protected void OnLogError(string message)
        {
            // Messages are dropped when nobody subscribes or the text is empty, so raising with no
            // listener never throws.
            if (UnderlyingLogError == null || string.IsNullOrEmpty(message))
                return;

            UnderlyingLogError(this, new LogEventArgs(message));
        }

        /// <summary>
        /// Handles the logging events.
        /// </summary>
        protected void OnLogTrace(string message)
        {
            if (UnderlyingTraceError == null || string.IsNullOrEmpty(message))
                return;

            UnderlyingTraceError(this, new LogEventArgs(message));
        }

        #endregion


        #region Functional methods
        
        /// <summary>
        /// Connects to the machine. 
        /// </summary>
        /// <param name="hostname">Machine address</param>
        /// <param name="port">Machine port</param>
        /// <returns>True if the connection was successful</returns>
        public bool Connect(string hostname, int port = 502, uint timeoutInSeconds = 60)
        {
            try
            {
                // Cleared first so a failed attempt leaves no master from an earlier connection in
                // use.
                m_Master = null;

                // prepare the underlying TCP client
                TcpClient tcpClient = new TcpClient(hostname, port);

                // set the timeouts
                int timeoutInMilliseconds = (int)Math.Min(timeoutInSeconds * 1000UL, int.MaxValue);
                tcpClient.ReceiveTimeout = timeoutInMilliseconds;
                tcpClient.SendTimeout = timeoutInMilliseconds;

                // create the underlying modbus device
                m_Master = ModbusIpMaster.CreateIp(tcpClient);
            }
            catch (Exception e)
            {
                // The master is only set on the last step, so in the catch it is normally still
                // null and the TcpClient is not disposed here.
                if (m_Master != null) m_Master.Dispose();
                
                // Failures go to the trace event, not the error event, and are reported through
                // the false return.
                OnLogTrace($"Error on connection. Message: {e.Message}");
                return false;
            }

            return true;
        }

        /// <summary>
        /// Disconnects from the machine.
        /// </summary>
        /// <returns>True if disconnect succeeded and false if there's a underlying error.</returns>
        public bool Disconnect()
        {
            try
            {
                // Throws if Connect never succeeded, since the master is then null; the catch
                // turns that into a false result.
                m_Master.Dispose();
            }
            catch (Exception e)
            {
                OnLogTrace($"Error on dispose. Message: {e.Message}");
                return false;
            }

            return true;
        }

        public List<ushort> ReadHoldingRegisters()
        {
            try
            {
                // Any failure, including no connection, yields an empty list, so callers must
                // check for two values before indexing.
                return new List<ushort>(m_Master.ReadHoldingRegisters(InitialHoldingAddress, 2));
            }
            catch(Exception e)
            {
                OnLogTrace($"Error while reading holding registers. Message {e.Message} ");
                return new List<ushort>();
            }
        }

        public List<bool> ReadCoils()
        {
            try
            {
                // An empty list signals a failed read; a successful one returns 25 values in coil
                // order matching InputCoilConfig indexes 0 to 24.
                return new List<bool>(m_Master.ReadCoils(InitialCoilAddress, 25));
            }
            catch (Exception e)
            {
                OnLogTrace($"Error while reading Coils. Message {e.Message} ");
                return new List<bool>();
            }
        }
        #endregion
    }
}
