using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.Net;
using System;
using System.Linq;
using System.Net;
using System.Net.Sockets;

namespace PelveZo
{
    public class QualadorDevice
    {
        #region Fields
        IPredatorSocket m_Socket; 
        EPS.EPSProcess m_Process;
        uint m_PathValue;
        #endregion

        #region Properties
        public bool isConnected { get { return m_Socket.Connected; } }

        private string m_ProtocolVersion = string.Empty;
        #endregion

        #region Constructor
        public QualadorDevice()
        {
            m_Socket = new PredatorSocket();
        }

        public QualadorDevice(IPredatorSocket socket)
        {
            m_Socket = socket;
        }
        #endregion

        #region Event Handlers
        /// <summary>
        /// This event is fired to let our ITerminal know that some kind of error has
        /// occurred on the device and they should trace log it.
        /// </summary>
        public event EventHandler<DeviceLogEventArgs> LogError;
        private void OnLogError(string message)
        {
            EventHandler<DeviceLogEventArgs> handler = LogError;
            if (handler == null)
            {
                return;
            }

            DeviceLogEventArgs args = new DeviceLogEventArgs(message);
            handler(this, args);
            return;
        }
        public event EventHandler<DeviceLogEventArgs> LogTrace;
        private void OnLogTrace(string message)
        {
            EventHandler<DeviceLogEventArgs> handler = LogTrace;
            if (handler == null)
            {
                return;
            }

            DeviceLogEventArgs args = new DeviceLogEventArgs(message);
            handler(this, args);
            return;
        }
        #endregion

        #region Socket Methods

        /// <summary>
        /// This instantiates a handshake with the listening EPS process, and 
        /// acts as a confirmation that we have made a connection.
        /// </summary>
        /// <returns></returns>
        private bool SendHandshake()
        {
            const string HANDSHAKE_MESSAGE = "0||\n";
            return m_Socket.SendMessage(HANDSHAKE_MESSAGE);
        }
        #endregion

        private string GetPLCResponse(string variable)
        {
            // The request has the form "2|variable|path||" and a newline, so the path set by
            // SetPath is sent with every variable read.
            string distantMessage = "2|" + variable + "|" + m_PathValue.ToString() + "||\n";
            m_Socket.SendMessage(distantMessage);
            string secondResponse = m_Socket.ListenForMessage();
            // Only replies starting with "2" or "-1" are treated as answers. Anything else is
            // trace logged and read as an empty string, which later parsing turns into false or
            // zero.
            if (!secondResponse.StartsWith("2") && !secondResponse.StartsWith("-1"))
            {
                const string TRACE_ERROR = "Requested: {0}, Received: {1}";
                OnLogTrace(string.Format(TRACE_ERROR, distantMessage, secondResponse));
                return string.Empty;
            }

            // The value is the second '|' field. For a "-1" reply that field is also returned, so
            // callers cannot tell an error code from a value.
            string variableResult = secondResponse.Split('|')[1];
            return variableResult;
        }

        /// <summary>
        /// Returns true only when the given bit of the variable's integer value is set. An
        /// unparsable reply or any exception reads as false.
        /// </summary>
        private bool GetBitFromVariable(string variable, int bit)
        {
            try
            {
                string response = GetPLCResponse(variable);
                response = response.Trim();
                Int64 val = 0;
                if (!Int64.TryParse(response, out val))
                {
                    return false;
                }

                // Bit 5 gives 2^5 = 32. With val = 0x30, 0x30 & 32 equals 32, so the bit reads as
                // set.
                Int64 powVal = ((Int64)Math.Pow(2, bit));
                return ((val & powVal) == (powVal));
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Returns 0 when the mode cannot be read or parsed. GetMachineState reports mode 0 as
        /// Not_Ready.
        /// </summary>
        private int GetMachineMode()
        {
            string modeString = string.Empty;
            try
            {
                modeString = GetPLCResponse("ZZSTATOTAS[0]");
            }
            catch
            {
                return 0;
            }

            int modeValue = 0;
            if (!int.TryParse(modeString, out modeValue))
            {
                return 0;
            }

            return modeValue;
        }

        /// <summary>
        /// Gets the state of the single block DO signal
        /// </summary>
        private bool GetSingleBlockStatus()
        {
            const string SINGLE_BLOCK_DI_ADDRESS = "OE";
            const int SINGLE_BLOCK_DI_INDEX = 5;
            return GetBitFromVariable(SINGLE_BLOCK_DI_ADDRESS, SINGLE_BLOCK_DI_INDEX);
        }
        /// <summary>
        /// Gets the state of the feed hold signal
        /// </summary>
        private bool GetFeedHoldStatus()
        {
            const string FEED_HOLD_DI_ADDRESS = "OE";
            const int FEED_HOLD_DI_INDEX = 7;
            return GetBitFromVariable(FEED_HOLD_DI_ADDRESS, FEED_HOLD_DI_INDEX);
        }
        /// <summary>
        /// Gets the state of the automatic (cycle start) status signal
        /// </summary>
        private bool GetAutomaticStatus()
        {
            const string AUTOMATIC_STATUS_DI_ADDRESS = "0U";
            const int AUTOMATIC_STATUS_DI_INDEX = 1;
            return GetBitFromVariable(AUTOMATIC_STATUS_DI_ADDRESS, AUTOMATIC_STATUS_DI_INDEX);
        }
        /// <summary>
        /// Gets the state of the stopped status signal
        /// </summary>
        private bool GetStoppedStatus()
        {
            const string STOPPED_STATUS_DI_ADDRESS = "0U";
            const int STOPPED_STATUS_DI_INDEX = 15;
            return GetBitFromVariable(STOPPED_STATUS_DI_ADDRESS, STOPPED_STATUS_DI_INDEX);
        }

        /// <summary>
        /// Any failure, including an empty or non-numeric reply, reads as 0. GetMachineState treats
        /// 0 as "no alarm".
        /// </summary>
        private int GetCNCAlarmNumber()
        {
            try
            {
                string alarmResponse = GetPLCResponse("ZZERCODE");
                return int.Parse(alarmResponse);
            }
            catch (Exception)
            {
                return 0;
            }
        }

        private int GetPLCAlarmNumber()
        {
            try
            {
                string alarmResponse = GetPLCResponse("2E");
                return int.Parse(alarmResponse);
            }
            catch (Exception)
            {
                return 0;
            }
        }
        /// <summary>
        /// Gets the state of the Emergency Stop State
        /// </summary>
        private bool GetEmergencyStopStatus()
        {
            // This reads the same variable as GetPLCAlarmNumber and IsNoResponse. The reply text
            // "1" is taken as emergency stop.
            const string EMERGENCY_INDEX = "2E";
            try
            {
                string emergencyResponse = GetPLCResponse(EMERGENCY_INDEX);
                if (emergencyResponse == "1")
                    return true;

                return false;
            }
            catch (Exception)
            {
                return false;
            }
        }
        /// <summary>
        /// Attempts to connect to the machine.
        /// </summary>
        /// <param name="ipAddress">IP Address of the machine</param>
        /// <param name="port">The port being used</param>
        ///<returns>Returns the result of the connection attempt</returns>
        public ConnectResult Connect(string ipAddress, uint port)
        {
            const ConnectResult SUCCESS_CONNECT = ConnectResult.Successful;

            ConnectResult result = ConnectResult.Successful;
            if(m_Process == null)
                result = EPSProcessConnect(ipAddress, port);

            if (result != SUCCESS_CONNECT)
                return result;

            try
            {
                // The socket always targets the local bridge. The machine's own address reaches
                // the bridge only through its configuration file.
                const string LOCAL_IP = "127.0.0.1";
                m_Socket.BuildSocket(LOCAL_IP, port);
            }
            catch (Exception)
            {
                return ConnectResult.SocketFailure;
            }

            string response;
            try
            {
                // The connect times out after 5 seconds. Connected must then be checked, because
                // the call can return without a connection.
                m_Socket.Connect(TimeSpan.FromSeconds(5));
                if (!m_Socket.Connected)
                    return ConnectResult.ConnectionFailure;

                if (!SendHandshake())
                    return ConnectResult.ConnectionFailure;

                response = m_Socket.ListenForMessage();
            }
            catch (Exception)
            {
                return ConnectResult.ConnectionFailure;
            }

            // The handshake reply must carry a valid protocol version. If it does not, the
            // connection counts as failed even though the socket is open.
            var versionResponse = new ProtocolVersionResponse(response);
            if(!versionResponse.isVersionValid)
                return ConnectResult.ConnectionFailure;

            m_ProtocolVersion = versionResponse.ProtocolVersion;
            
            return ConnectResult.Successful;
        }

        /// <summary>
        /// This method opens the EPS process that allows the QualadorDevice to communicate
        /// with EPS via IP.
        /// </summary>
        /// <param name="ipAddress"></param>
        /// <param name="port"></param>
        private ConnectResult EPSProcessConnect(string ipAddress, uint port)
        {
            try
            {
                // The plug-in folder is resolved against the process's current directory, so the
                // result depends on where the host was started.
                string pluginPath = System.IO.Directory.GetCurrentDirectory() + "\\plugin\\qualador\\";
                //The EPS executable must filled by the user in the plugin/Qualador/eps folder
                string epsExecutablePath = EPS.EPSProcess.GetEPSExecutablePath(pluginPath);
                //However, the configuration ini is exclusively owned by the plugin and is assigned a 
                //random name, so the eps executable can be shared at a higher level by multiple plugins
                string tempIniPath = System.IO.Path.GetTempFileName();
                // The using block closes the file before the bridge starts, so the bridge can open
                // it.
                using (System.IO.FileStream configTempFile = new System.IO.FileStream(tempIniPath, System.IO.FileMode.OpenOrCreate))
                {
                    EPS.EPSConfigurationINI configData = new EPS.EPSConfigurationINI(configTempFile);
                    configData.PortNumber = port;
                    // IPAddress.Parse throws on a host name or a malformed address. The catch
                    // below turns this into ConnectionFailure.
                    configData.CNCAddress = IPAddress.Parse(ipAddress);
                    configData.Visible = false;
                    configData.Save();
                }

                m_Process = new EPS.EPSProcess();
                m_Process.ConfigINIPath = tempIniPath;
                m_Process.EPSExecutablePath = epsExecutablePath;
                // The bool returned by Start is ignored, so m_Process is set even if the bridge
                // did not start. Connect then fails later, at the socket stage.
                m_Process.Start();
            }
            catch
            {
                return ConnectResult.ConnectionFailure;
            }

            return ConnectResult.Successful;
        }
        /// <summary>
        /// Attempts to disconnect from the machine.
        /// </summary>
        public DisconnectResult Disconnect()
        {
            // A socket that is not connected counts as a successful disconnect.
            if (!m_Socket.Connected)
                return DisconnectResult.Successful;

            try
            {
                // The argument true asks for the socket to be reusable, so Connect can rebuild it
                // on the next poll.
                m_Socket.Disconnect(true);
            }
            catch (Exception)
            {
                return DisconnectResult.SocketBreakDownError;
            }

            return DisconnectResult.Successful;
        }

        /// <summary>
        /// This method should be set before making calls to PMC which have a path specific
        /// PMC address.
        /// </summary>
        public void SetPath(uint path = 0)
        {
            m_PathValue = path;
        }

        /// <summary>
        /// Checks run in priority order: no response, emergency stop, CNC alarm, PLC alarm, then
        /// the mode value and status bits. The first match decides the state, and alarm is set only
        /// for the two alarm states.
        /// </summary>
        public MachineState GetMachineState(
            out IAlarm alarm)
        {
            alarm = null;
            if (IsNoResponse())
                return MachineState.Invalid_Read;

            if (GetEmergencyStopStatus())
                return MachineState.Emergency_Stop;

            // Both alarm numbers are read before either is checked. When both are non-zero, the
            // CNC alarm is reported.
            int cncAlarmCode = GetCNCAlarmNumber();
            int plcAlarmCode = GetPLCAlarmNumber();
            if (cncAlarmCode != 0)
            {
                alarm = new BasicAlarmInformation("CNC Alarm", "", cncAlarmCode);
                return MachineState.Alarm;
            }

            if (plcAlarmCode != 0)
            {
                alarm = new BasicAlarmInformation("PLC Alarm", "", plcAlarmCode);
                return MachineState.Alarm;
            }

            // The stopped bit is read here, but no branch below uses it.
            int modeValue = GetMachineMode();
            bool isStopped = GetStoppedStatus();
            bool isAutomatic = GetAutomaticStatus();

            if (modeValue == 0)
                return MachineState.Not_Ready;

            //If we are in automatic with the CYCLE START STATUS signal on
            if (modeValue == 1 && isAutomatic)
                return MachineState.Cycling;

            //If we are in automatic mode but not currently cycling, 
            //or in modes 2, 3 or 7, we count this as being in jog
            if ((modeValue == 1 && !isAutomatic)
                || modeValue == 2
                || modeValue == 3
                || modeValue == 7)
                return MachineState.Jogging;

            //If we are in auto edit mode
            if (modeValue == 4)
                return MachineState.Edit;

            if (modeValue == 5)
                return MachineState.Paused;

            if (modeValue == 10)
                return MachineState.Axes_In_Motion;

            // Feed hold and single block are checked only for mode values not matched above, such
            // as 6, 8, 9 or above 10.
            if (GetFeedHoldStatus())
                return MachineState.Feed_Hold;

            if (GetSingleBlockStatus())
                return MachineState.Single_Block;

            // Modes 8 and 9 fall back to Not_Ready only when neither the feed hold bit nor the
            // single block bit is set.
            if (modeValue == 8 || modeValue == 9)
            {
                return MachineState.Not_Ready;
            }

            if (modeValue == 10)
                return MachineState.Axes_In_Motion;

            if (modeValue == 1)
                return MachineState.Jogging;

            return MachineState.UserDefined;
        }

        /// <summary>
        /// Sends a read of variable 2E. A reply starting with "-1|3" means the machine is not
        /// answering, and GetMachineState reports Invalid_Read.
        /// </summary>
        private bool IsNoResponse()
        {
            string distantMessage = "2|2E|" + m_PathValue.ToString() + "||\n";
            m_Socket.SendMessage(distantMessage);
            string secondResponse = m_Socket.ListenForMessage();
            if (secondResponse.StartsWith("-1|3"))
                return true;
            
            return false;
        }

        /// <summary>
        /// Gets the current rapid override percentage value of the machine
        /// </summary>
        /// <returns></returns>
        public int GetRapidOverride()
        {
            try
            {
                string overrideString = GetPLCResponse("BE");
                // Only the low byte is kept. For example, 160 * 0.625 = 100%. A result of 0 is
                // reported as 100, while a read failure returns 0.
                int baseValue = int.Parse(overrideString) & 255; 
                int finalValue = (int)(baseValue * 0.625f);
                if(finalValue == 0)
                    return 100;
                return finalValue;
            }
            catch (Exception)
            {
                return 0;
            }
        }

        /// <summary>
        /// Gets the current spindle override percentage value of the machine
        /// </summary>
        /// <returns></returns>
        public int GetSpindleOverride()
        {
            try
            {
                string overrideString = GetPLCResponse("1E");
                // The spindle value is in the high byte of variable 1E. For example, 0xA010 &
                // 0xFF00 = 0xA000, shifted right gives 160, and 160 * 0.625 = 100%.
                int baseValue = int.Parse(overrideString) & 65280; 
                int finalValue = baseValue >> 8; //We then shift it right 8 to get the PMC value which can then be plugged into this formula
                int computedVal = (int)(finalValue * 0.625f);
                if (computedVal == 0)
                    return 100;

                return computedVal;
            }
            catch (Exception)
            {
                return 0;
            }
        }

        /// <summary>
        /// Gets the current feed rate value if the machine
        /// </summary>
        /// <returns></returns>
        public int GetFeedRateOverride()
        {
            try
            {
                string overrideString = GetPLCResponse("1E");
                // The feed value is in the low byte of the same variable 1E that holds the spindle
                // value. For example, 0x0050 gives 80 * 0.625 = 50%.
                int baseValue = int.Parse(overrideString) & 255;
                int finalValue = (int)(baseValue * 0.625f);
                if(finalValue == 0)
                    return 100;

                return finalValue;
            }
            catch (Exception)
            {
                return 0;
            }
        }

        /// <summary>
        /// Gets the serial number of the CNC
        /// </summary>
        /// <returns></returns>
        public string GetCNCSerialNumber()
        {
            string serialString = string.Empty;
            try
            {
                serialString = GetPLCResponse("GGNUMSERIE");
            }
            catch
            {
                return string.Empty;
            }
            return serialString;
        }

        public string GetProtocolVersion()
        {
            return m_ProtocolVersion;
        }

        public bool GetBitFromPLCAddress(uint address, uint bit)
        {
            string name = string.Format("GGPA[{0}].{1}", address, bit);
            name = name.Trim();
            try
            {
                string bitResponse = GetPLCResponse(name);
                if (bitResponse == "0" || bitResponse == string.Empty)
                    return false;

                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Kills the bridge and removes its temporary configuration file. Clearing m_Process makes
        /// the next Connect start a new bridge.
        /// </summary>
        public void DisableEPS()
        {
            if (m_Process == null)
                return;

            m_Process.Stop();
            if(System.IO.File.Exists(m_Process.ConfigINIPath))
                System.IO.File.Delete(m_Process.ConfigINIPath);

            m_Process = null;
        }
    }
}
