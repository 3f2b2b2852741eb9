/*
 * Polls a Qualador CNC through QualadorDevice on the base class timer and turns each reading into
 * state-machine messages. ProtocolLoadSettings must run first, because it builds the config, state
 * machine and digital I/O slots that every poll reads. Each poll connects with up to three tries,
 * reports system information, reads machine state, then digital I/O and, only while cycling, the
 * three overrides, and finally closes the socket so the next poll reconnects. ProtocolDisconnect
 * stops the EPS helper process and the polling.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.Policies;

namespace PelveZo
{
    public class QualadorTerminal : PollBasedTerminal
    {
        private QualadorConfig m_Config;
        /// <summary>
        /// Shared by status, digital I/O and override handling; StatusState.CurrentState also
        /// drives isProtocolResponding and the cycling check in ProtocolPoll.
        /// </summary>
        private DeviceStateMachine m_StateMachine = new DeviceStateMachine();
        /// <summary>
        /// One device lives for the whole terminal; its Connect starts EPS only while it has no
        /// process, so after DisableEPS the next poll launches a fresh one.
        /// </summary>
        private QualadorDevice m_Device = new QualadorDevice();
        private DoOnlyCount m_SeriesInfoPolicy = new DoOnlyCount(1);
        private DoOnlyCount m_PathChangedPolicy = new DoOnlyCount(1);
        /// <summary>
        /// Gates the connection-failure error logs; TryThreeConnection resets it with a count of 1
        /// after each successful connect.
        /// </summary>
        private DoOnlyCount m_SocketFailPerPollLogPolicy = new DoOnlyCount(1);

        #region Constructor
        public QualadorTerminal()
            : base()
        {
            
        }
        #endregion

        #region Polling
        #region Overridden
        protected override bool isProtocolResponding()
        {
            // Reports not responding only when the last recorded status was Invalid_Read.
            return !(m_StateMachine.StatusState.CurrentState == MachineState.Invalid_Read);
        }

        protected override void ProtocolPoll()
        {
            // A failed connection is only traced; the poll carries on and the status read below
            // decides whether it stops early.
            bool thrice = TryThreeConnection();
            if (!thrice)
                OnLogTrace("Three strike connection failed");

            // Serial number and version are read only while connected; otherwise the policy is
            // reset to 1 so the report is tried again on a later poll.
            m_SeriesInfoPolicy.Apply(() =>
            {
                if (m_Device.isConnected)
                    ProcessSystemInformation();
                else
                    m_SeriesInfoPolicy.Reset(1);
            });
            // Must precede every read, because each request embeds the path value as
            // "2|variable|path||\n".
            m_Device.SetPath(m_Config.SpindleHeadSide);
            
            // False means Invalid_Read or an exception, so the state machine is reset and the
            // socket closed without reading digital I/O or overrides.
            if(ProcessStatusChange() == false)
            {
                OnLogTrace("Failed to get state change response from machine.");
                m_StateMachine.Reset();
                DoDisconnect();
                return;
            }

            ProcessDigitalIO();
            // Override values are only read while cycling; any other state calls NonCycleReset on
            // the state machine instead.
            if (m_StateMachine.StatusState.CurrentState == MachineState.Cycling)
            {
                ProcessFeedRateOverride();
                ProcessRapidOverride();
                ProcessSpindleOverride();
            }
            else
            {
                m_StateMachine.NonCycleReset();
            }

            // The socket is closed at the end of every poll; Disconnect returns at once when it is
            // already closed.
            DoDisconnect();
        }

        protected override bool ProtocolLoadSettings(DeviceConfig machineConfig)
        {
            m_Config = new QualadorConfig(ref machineConfig);

            PollTimeoutInMilliSeconds = m_Config.PollTimers.GetPollPreferenceInMilliseconds();
            m_StateMachine.InitializeStateMachine(ref m_Config.MachineStatus, ref m_Config.ConnectionStatusConfiguration);
            m_StateMachine.InitializeSpindleFeedRapid(ref m_Config.SpindleRapidFeedConfiguration);
            // Fills slots 0 through 9 from the digital I/O entries that ProcessDigitalIO later
            // walks in the same order.
            LoadPMCVariables(ref m_Config.DigitalIOConfiguration);

            m_Device.LogError += m_Device_LogError;
            m_Device.LogTrace += m_Device_LogTrace;
            return true;
        }

        protected override bool ProtocolConnect()
        {
            // Only starts the timer; the socket and EPS connection are made inside each poll by
            // TryThreeConnection.
            StartPolling();
            return true;
        }

        protected override bool ProtocolDisconnect()
        {
            // DisableEPS kills the EPS process, deletes its temporary ini file and clears the
            // reference, so a later connect starts over.
            m_Device.DisableEPS();
            StopPolling();
            return true;
        }
        #endregion

        #region Helpers
        /// <summary>
        /// Just a wrapper around our device connect method that makes up to 3 connection attempts
        /// </summary>
        /// <returns></returns>
        private bool TryThreeConnection()
        {
            try
            {
                // Counts only socket and connection failures; ServerNotFound leaves the switch
                // without counting or sleeping, and the loop moves to the next try.
                int socketFailCounter = 0;
                for (int i = 0; i < 3; ++i)
                {
                    ConnectResult result = m_Device.Connect(m_Config.MachineIP, m_Config.MachinePort);

                    switch (result)
                    {
                        case ConnectResult.Successful:
                            m_SocketFailPerPollLogPolicy.Reset(1);
                            OnLogTrace("Succeeded connecting to Qualador machine");
                            return true;

                        case ConnectResult.ServerNotFound:
                            m_SocketFailPerPollLogPolicy.Apply(() =>
                            {
                                OnLogError("Server not found. Check IP and Port Settings.");
                                OnLogTrace("Server not found. Check IP and Port Settings.");
                            });
                            break;

                        case ConnectResult.SocketFailure:
                        case ConnectResult.ConnectionFailure:
                            // The error is logged only for the first failure in this call, and not
                            // when the previous status was Invalid_Read, so a machine already seen
                            // as not responding is not reported again.
                            if (socketFailCounter == 0 && m_StateMachine.StatusState.PreviousState != MachineState.Invalid_Read)
                            {
                                m_SocketFailPerPollLogPolicy.Apply(() =>
                                {
                                    OnLogError("API Error. Socket communication error. Per Poll initial reconnect.");
                                    OnLogTrace("API Error. Socket communication error. Socket Failure");
                                });
                            }

                            ++socketFailCounter;
                            // Example: three ConnectionFailure results raise the counter to 1 and
                            // 2 with a one-second sleep after each, and the third returns false
                            // before sleeping.
                            if (socketFailCounter == 3)
                            {
                                OnLogTrace("Socket communication error. Three Strike failure");
                                return false;
                            }
                            // Adds to the device's own five-second connect timeout, so three
                            // failed tries can take well over ten seconds.
                            System.Threading.Thread.Sleep(new TimeSpan(0, 0, 1));
                            break;

                        // Unknown errors return at once without any retry.
                        case ConnectResult.UnknownError:
                            m_SocketFailPerPollLogPolicy.Apply(() =>
                            {
                                OnLogError("API error. Unknown Error code. Failure to connect");
                                OnLogTrace("API error. Unknown Error code. Failure to connect");
                            });
                            return false;
                    }
                }
            }
            catch (Exception ex)
            {
                OnLogError("API error. Failed to connect. Exception: " + ex.Message);
                OnLogTrace("API error. Failed to connect. Exception: " + ex.Message);
                return false;
            }

            OnLogTrace("Success trying to get Qualador connection");
            return true;

            
        }

        private void DoDisconnect()
        {
            try
            {
                m_Device.Disconnect();
            }
            catch (Exception)
            {
                OnLogError("Error attempting to disconnect from {0}:{1}.\r\n", m_Config.MachineIP, m_Config.MachinePort);
            }
        }

        private void m_Device_LogError(object sender, DeviceLogEventArgs e)
        {
            OnLogError(e.Message);
        }

        private void m_Device_LogTrace(object sender, DeviceLogEventArgs e)
        {
            OnLogTrace(e.Message);
        }
        #endregion
        #region Processing PLC Data
        private void LoadPMCVariableIndex(int index, bool enable, string high, string low)
        {
            // A new HighLowStateMachine replaces the slot, so loading settings again discards its
            // previous state.
            m_StateMachine.DigitalIOState[index] = new HighLowStateMachine();
            m_StateMachine.DigitalIOState[index].Enabled = enable;
            m_StateMachine.DigitalIOState[index].HighTemplate = StringHandling.EscapeSequence(high);
            m_StateMachine.DigitalIOState[index].LowTemplate = StringHandling.EscapeSequence(low);
            // When the slot reports it should not be processed with these settings, Enabled is
            // forced off whatever the config said.
            if (!m_StateMachine.DigitalIOState[index].ShouldBeProcessed)
                m_StateMachine.DigitalIOState[index].Enabled = false;
        }

        /// <summary>
        /// Fills ten digital I/O slots from configuration entries 0 through 9. Slot i comes from
        /// entry i, as ProcessDigitalIO reads them.
        /// </summary>
        private void LoadPMCVariables(ref Predator.CNCService.Plugins.Standard_Configurations.DigitalIOConfig config)
        {
            const int DIGITAL_IO_COUNT = 10;
            for (uint i = 0; i < DIGITAL_IO_COUNT; ++i)
            {
                LoadPMCVariableIndex((int)i, config[i].Enabled, config[i].High, config[i].Low);
            }
        }

        private void ProcessDigitalIO()
        {
            int index = 0;
            // The index rises with each entry, so Entries must line up with config[0] to config[9]
            // used in LoadPMCVariables; entry n reads slot n.
            foreach (var entry in m_Config.DigitalIOConfiguration.Entries)
            {
                ProcessDigitalIOIndex(index, entry.Address, entry.BitIndexAsByte);
                ++index;
            }
        }

        private void ProcessDigitalIOIndex(int index, uint address, uint bitIndex)
        {
            if (!m_StateMachine.DigitalIOState[index].ShouldBeProcessed)
                return;

            // The device asks for "GGPA[address].bit", for example "GGPA[12].3", and treats a
            // reply of "0" or an empty string as false.
            bool digitalIOState = m_Device.GetBitFromPLCAddress(address, bitIndex);
            string text = m_StateMachine.DigitalIOState[index].ChangeStateTo(digitalIOState);
            OnMessageReceived(text);

        }

        private void ProcessSystemInformation()
        {
            // The serial number is read over the socket, while the protocol version is the one
            // stored by the last successful handshake.
            string serialNumber = m_Device.GetCNCSerialNumber();
            string protocolVersion = m_Device.GetProtocolVersion();

            const string SERIAL_TEXT = "CNC Serial Number: [{0}]";
            OnLogError(SERIAL_TEXT, serialNumber);
            const string VERSION_TEXT = "CNC Machine Qualador Protocol Version: [{0}]";
            OnLogError(VERSION_TEXT, protocolVersion);
        }

        private bool ProcessStatusChange()
        {
            MachineState state = MachineState.UserDefined;

            IAlarm alarm;
            try
            {
                // The device returns Invalid_Read when its first probe reply starts with "-1|3",
                // before any alarm or mode is read.
                state = m_Device.GetMachineState(out alarm);
            }
            catch (System.Net.Sockets.SocketException)
            {
                // A socket exception still updates the state machine as Invalid_Read, while any
                // other exception returns false without recording a state.
                state = MachineState.Invalid_Read;
                alarm = null;
            }
            catch (Exception ex)
            {
                OnLogError("An error developed while polling the machine. The reported error was:\r\n{0}", ex.Message);
                return false;
            }
            
            var text = m_StateMachine.StatusState.ChangeStateTo(state, alarm);
            OnMessageReceived(text);

            // Logs recovery once, on the poll where the status first leaves Invalid_Read.
            if (m_StateMachine.StatusState.PreviousState == MachineState.Invalid_Read
                && m_StateMachine.StatusState.CurrentState != MachineState.Invalid_Read)
            {
                OnLogError("No longer receiving 'No Response' from machine.");
            }

            return !(state == MachineState.Invalid_Read);
        }

        private void ProcessFeedRateOverride()
        {
            if (!m_StateMachine.FeedRateOverrideState.Enabled)
                return;

            // The device masks the low byte of "1E" and scales it by 0.625, for example 160
            // becomes 100; a result of 0 is reported as 100, and a failed read returns 0.
            int rate = m_Device.GetFeedRateOverride();
            string text = m_StateMachine.FeedRateOverrideState.ChangeStateTo((short)rate);
            OnMessageReceived(text);
        }

        private void ProcessRapidOverride()
        {
            if (!m_StateMachine.RapidOverrideState.Enabled)
                return;

            // Same scaling on the low byte of "BE": a raw 255 gives 159, and a zero result is
            // reported as 100.
            int rate = m_Device.GetRapidOverride();
            string text = m_StateMachine.RapidOverrideState.ChangeStateTo((short)rate);
            OnMessageReceived(text);
        }

        private void ProcessSpindleOverride()
        {
            if (!m_StateMachine.SpindleOverrideState.Enabled)
                return;

            // Uses the high byte of the same "1E" value: 40960 masked and shifted gives 160, which
            // scales to 100.
            int rate = m_Device.GetSpindleOverride();
            string text = m_StateMachine.SpindleOverrideState.ChangeStateTo((short)rate);
            OnMessageReceived(text);
        }
        #endregion
        #endregion
    }
}
