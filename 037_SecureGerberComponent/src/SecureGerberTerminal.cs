/*
 * Runs a poll-based terminal over the Device. ProtocolLoadSettings builds the configuration, state
 * machine groups, poll timeout and device, then re-arms configuring. ProtocolConnect and
 * ProtocolDisconnect start and stop polling. Each ProtocolPoll connects, configures once until
 * re-armed, checks the connect result, probes, moves ComError back to StartUp, reports machine
 * status and program number, and disconnects in finally. Failures map to ComError or
 * SoftwareFault, and the terminal counts as not responding while in ComError.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.CNCService.Plugins.Standard_Terminals.Servers;
using System;
using System.Windows.Forms;
using Predator.Policies;
using SecureGerberComponent.SecureGerberDevice;

namespace SecureGerberComponent
{
    [System.Security.Permissions.FileIOPermission(System.Security.Permissions.SecurityAction.Demand)]
    public class SecureGerberTerminal : PollBasedTerminal
    {
        #region Variables

        private SecureGerberConfiguration m_Settings;

        private SecureGerberComponent.SecureGerberDevice.Device m_Device;
        private DeviceStateMachine m_StateMachine = new DeviceStateMachine();
        /// <summary>
        /// Lets configure run once; reset to allow one more attempt after a settings load, a
        /// configure failure or a failed probe.
        /// </summary>
        private DoOnlyCount m_ConfigurePolicy = new DoOnlyCount(1);

        #endregion

        #region Constructors
        public SecureGerberTerminal()
            : base() { }
        #endregion

        #region Methods

        /// <summary>
        /// Reports not responding only while the status state is ComError; a successful probe later
        /// moves it to StartUp.
        /// </summary>
        protected override bool isProtocolResponding()
        {
            // We only need to check that the protocol is not stuck on a errant Configuration check.
            // because of dll failure...
            if (m_StateMachine.StatusState.CurrentState == MachineState.ComError)
            {
                return false;
            }
            return true;
        }

        protected override void ProtocolPoll()
        {
            try
            {
                ConnectionResult result = null;

                try
                {
                    // A throw here sets SoftwareFault and skips the rest of the poll, but finally
                    // still disconnects.
                    result = m_Device.Connect();
                }
                catch (Exception ex)
                {
                    var message = m_StateMachine.StatusState.ChangeStateTo(MachineState.SoftwareFault);
                    OnMessageReceived(message);
                    OnLogTrace(ex.Message);
                    return;
                }

                //check if unit is configured -- we will do 1 attempt to configure it within 1 poll cycle.
                bool configSucess = true;
                // Configure runs before the connect result is checked, so a failed connect still
                // uses up the single configure attempt.
                m_ConfigurePolicy.Apply(() =>
                {
                    try
                    {
                        configSucess = m_Device.Configure();

                        // A failed configure sets ComError and re-arms the policy. The poll still
                        // goes on to the connect check and probe.
                        if (!configSucess)
                        {
                            var message =
                                m_StateMachine.StatusState.ChangeStateTo(MachineState.ComError);
                            OnMessageReceived(message);
                            m_ConfigurePolicy.Reset(1);
                            return;
                        }
                    }
                    catch (Exception ex)
                    {
                        var message = m_StateMachine.StatusState.ChangeStateTo(MachineState.SoftwareFault);
                        OnMessageReceived(message);
                        OnLogTrace(ex.Message);
                        m_ConfigurePolicy.Reset(1);
                        return;
                    }
                });

                // A failed connect sets ComError and logs the result text.
                if (!result.IsSuccess)
                {
                    var message = m_StateMachine.StatusState.ChangeStateTo(MachineState.ComError);
                    OnMessageReceived(message);
                    OnLogTrace(result.ToString());
                    return;
                }

                // After a failed probe the policy is re-armed, so the next poll configures again.
                if (!m_Device.Probe(0))
                {
                    m_ConfigurePolicy.Reset(1);
                    var message = m_StateMachine.StatusState.ChangeStateTo(MachineState.ComError);
                    OnMessageReceived(message);
                    return;
                }

                // this next check is here to allow the machine time to "Correctly" start
                // ex Instance may not be available at screen loading.
                if (m_StateMachine.StatusState.CurrentState == MachineState.ComError)
                {
                    // A successful probe moves ComError to StartUp. This also covers a configure
                    // failure earlier in the same poll.
                    string message = m_StateMachine.StatusState.ChangeStateTo(MachineState.StartUp);
                    OnMessageReceived(message);
                }

                bool stateChangeOK = ProcessStatusChange();

                if (!stateChangeOK)
                {
                    OnLogTrace("Failed to get state change response from machine.");
                    // The state machine is reset when no status response is obtained.
                    m_StateMachine.Reset();
                    return;
                }

                ProcessProgramNumber();

                if (m_StateMachine.StatusState.CurrentState != MachineState.Cycling)
                {
                    // NonCycleReset is called on every poll that ends in a state other than
                    // Cycling.
                    m_StateMachine.NonCycleReset();
                }
            }
            catch (Exception ex)
            {
                var message = m_StateMachine.StatusState.ChangeStateTo(MachineState.SoftwareFault);
                OnMessageReceived(message);
                OnLogTrace("Error response: {0}\r\nStack Trace: {1}", ex.Message, ex.StackTrace);
            }
            finally
            {
                // Finally runs on every path, including the early returns, so each poll ends
                // disconnected.
                DoDisconnect();
            }
        }

        /// <summary>
        /// Does nothing when program tracking is disabled. A failed read is logged as an error. A
        /// blank value ends the current program unless the state is still initial. Any other value
        /// is sent as the new program.
        /// </summary>
        private void ProcessProgramNumber()
        {
            if (!m_StateMachine.ProgramNumberState.Enabled)
            {
                return;
            }

            RequestResult<string> result = m_Device.ProgramNumber();

            if (result.isFailure)
            {
                OnLogError("Unable to request Program Number, result: {0}", result.FailureMessage);
                return;
            }

            if (string.IsNullOrWhiteSpace(result.Result))
            {
                if (m_StateMachine.ProgramNumberState.IsInit())
                {
                    return;
                }

                string clear = m_StateMachine.ProgramNumberState.EndState();
                OnMessageReceived(clear);
                return;
            }

            string message = m_StateMachine.ProgramNumberState.ChangeStateTo(result.Result);
            OnMessageReceived(message);
        }

        private bool ProcessStatusChange()
        {
            RequestResult<Tuple<MachineState, IAlarm>> result = m_Device.GetMachineStatus();
            if (result.isFailure)
            {
                return false;
            }
            // The alarm part comes from Device and is null in every shown case.
            string message = m_StateMachine.StatusState.ChangeStateTo(result.Result.Item1, result.Result.Item2);
            OnMessageReceived(message);

            return true;
        }

        /// <summary>
        /// A throw while disconnecting sets SoftwareFault and returns false.
        /// </summary>
        private bool DoDisconnect()
        {
            try
            {
                m_Device.Disconnect();
            }
            catch (Exception ex)
            {
                var message = m_StateMachine.StatusState.ChangeStateTo(MachineState.SoftwareFault);
                OnMessageReceived(message);
                OnLogTrace(ex.Message);
                return false;
            }
            return true;
        }

        protected override bool ProtocolConnect()
        {
            // Polling is started here, and the device connection is opened later, inside each
            // poll.
            StartPolling();
            return true;
        }

        protected override bool ProtocolDisconnect()
        {
            StopPolling();
            return true;
        }

        /// <summary>
        /// Later steps rely on this order. The settings must exist before the state machine takes
        /// their group fields by ref, and the device is built from those same settings.
        /// </summary>
        protected override bool ProtocolLoadSettings(DeviceConfig machineConfig)
        {
            if (machineConfig == null) { return false; }

            if (!ValidateConfiguration(machineConfig)) { return false; }

            m_Settings = new SecureGerberConfiguration(machineConfig);

            m_StateMachine.InitializeStateMachine(ref m_Settings.MachineStatus, ref m_Settings.ConnectionStatus);
            m_StateMachine.InitializeCounters(ref m_Settings.Counters);
            m_StateMachine.InitializeSpindleFeedRapid(ref m_Settings.SpindleFeedRapid);

            // The poll interval comes from the PollTimers group.
            PollTimeoutInMilliSeconds = m_Settings.PollTimers.GetPollPreferenceInMilliseconds();

            m_Device = CreateDevice(m_Settings);
            // Re-arming here lets the first poll after a settings load configure the device with
            // the new values.
            m_ConfigurePolicy.Reset(1);

            return true;
        }

        private Device CreateDevice(SecureGerberConfiguration config)
        {
            var cleaned = Predator.CNCService.Plugins.IPParser.CleanPortAndIP(config.Address, config.Port);
            var address = cleaned.Item1;
            var port = cleaned.Item2;

            // Passes the same m_Settings object that ProtocolLoadSettings just assigned, so the
            // device reads live settings.
            var device = new Device(ref m_Settings);

            // Device messages are forwarded to the terminal's own error and trace logs.
            device.UnderlyingLogError += (sender, e) =>
            {
                OnLogError(e.Message);
            };

            device.UnderlyingTraceError += (sender, e) =>
            {
                OnLogTrace(e.Message);
            };

            return device;
        }

        /// <summary>
        /// Only checks for null.
        /// </summary>
        private static bool ValidateConfiguration(DeviceConfig machineConfig)
        {
            return (machineConfig != null);
        }


        #endregion
    }
}
