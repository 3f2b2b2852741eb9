/*
 * Polls a machine over a connection through SecureWrap: each poll connects, sends the driver
 * configuration when m_ConfigSend allows it, probes (retrying while the machine reports busy),
 * reads two responses and disconnects. Every outcome becomes a MachineState change on m_Status,
 * and the string returned by ChangeStateTo is passed on through OnMessageReceived.
 * ProtocolLoadSettings must run before polling starts, because ProtocolPoll reads m_Settings and
 * the state machine's start and end responses are filled in there. m_ConfigSend is the state
 * shared between a load and later polls; it is re-armed whenever the configuration has to be sent
 * again.
 */
using System;
using System.Security.Permissions;
using System.Threading;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Secure;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.Policies;

namespace SecureCincinnatiCM100Component
{
    /// <summary>
    /// Response values that ProcessState compares against the status response: a match with either
    /// Cycle value moves to Cycle, and a match with either Idle value moves to Disconnected.
    /// </summary>
    public static class StatusResults
    {
        public static string Cycle1 = "1900";
        public static string Cycle2 = "1901";
        public static string Idle1 = "1902";
        public static string Idle2 = "1903";
    }

    /// <summary>
    /// Terminal that is driven by the poll timer of PollBasedTerminal; ProtocolConnect and
    /// ProtocolDisconnect only start and stop that timer.
    /// </summary>
    [FileIOPermission(SecurityAction.Demand)]
    public class SecureCincinnatiCM100Terminal : PollBasedTerminal
    {
        /// <summary>
        /// Set only by ProtocolLoadSettings; it stays null until a configuration has loaded.
        /// </summary>
        private SecureCincinnatiCM100Configuration m_Settings;
        /// <summary>
        /// Replaced with a fresh instance on each settings load, so any state held before that load
        /// is dropped.
        /// </summary>
        private StatusStateMachine m_Status = new StatusStateMachine();
        /// <summary>
        /// Gates SendConfiguration to one run; Reset(1) arms it for one more run on the next poll.
        /// </summary>
        private DoOnlyCount m_ConfigSend = new DoOnlyCount(1);

        public SecureCincinnatiCM100Terminal()
        {}

        /// <summary>
        /// Public forwarders so the base class logging and message hooks can be reached from
        /// outside the terminal.
        /// </summary>
        public void OnLogError(String outputMessage, params object[] arg0)
        {
            base.OnLogError(outputMessage, arg0);
        }

        public void OnMessageReceived(String message, params object[] arg0)
        {
            base.OnMessageReceived(message, arg0);
        }

        #region Standard Bit Rate Serial Terminal Abstract Method(s) Overrides
        /// <summary>
        /// Only NoResponse counts as not responding; ErrorResponse, Cycle, Alarm and the other
        /// states all report true.
        /// </summary>
        protected override bool isProtocolResponding()
        {
            if (m_Status.CurrentState == MachineState.NoResponse)           // waiting for config response
                return false;

            return true;
        }
        protected override void ProtocolPoll() // every x milliseconds
        {
            string result = string.Empty;
            // Gives the host and port separately, taking a port out of the address text when one
            // is written there.
            Tuple<string, uint> addrData = IPParser.CleanPortAndIP(m_Settings.Address, m_Settings.Port); // just in case there is port info in the address field.
            string addrConfig = addrData.Item1;
            UInt32 portConfig = addrData.Item2;
            try
            {
                // A failed connect still reaches the finally block, so Disconnect is called for
                // this poll as well.
                if (!SecureWrap.Connect(addrConfig, portConfig))
                {
                    result = m_Status.ChangeStateTo(MachineState.NoResponse);
                    OnMessageReceived(result);
                    OnLogTrace("Unable to connect");
                    return;
                }

                // Runs only as many times as m_ConfigSend allows, which is once here. It is
                // re-armed on a settings load, a configuration failure or a missing probe-OK.
                m_ConfigSend.Apply(() =>
                {
                    OnLogTrace("Sending Configuration");
                    SendConfiguration();
                });

                bool busyWaiting = false;
                int count = 0;
                string[] output;

                do
                {
                    count++;
                    SecureWrap.Probe(out output);
                    // Checks for null before indexing, because Probe may leave output unset.
                    bool probeOk = output != null && output[0].Contains("PROBE_OK");

                    string getResponseOutput;
                    string resStatus;
                    string statusMsg;
                    if (!probeOk)
                    {
                        // Asks the driver why the probe failed; resStatus and statusMsg are used
                        // only for logging and the branches below.
                        var status = SecureWrap.GetResponseStatus(out getResponseOutput, out resStatus, out statusMsg);
                        OnLogTrace("Probe Failed - Status:'{0}' Message: '{1}'", resStatus, statusMsg);
                        ReportGetResponseStatus(status);

                        // config failed, so client cannot know anything about the tools, positions, or machine state.
                        if (status == ResponseStatusEnum.ConfigurationFail)
                        {
                            result = m_Status.ChangeStateTo(MachineState.NoResponse);
                            OnMessageReceived(result);
                            // Re-arms the configuration so the next poll sends it again before
                            // probing.
                            m_ConfigSend.Reset(1);
                            return;
                        }
                        if (resStatus.Contains(ProbeStatus.Busy))
                        {
                            // Blocks the polling thread. With three busy replies in a row, the
                            // poll sleeps three minutes in total, the last sleep coming before it
                            // gives up.
                            System.Threading.Thread.Sleep(new TimeSpan(0, 1, 0));    // one minute

                            OnLogTrace("Probe was busy. waiting again.");
                            busyWaiting = true;
                        }
                        else
                        {
                            if (resStatus.Contains(ProbeStatus.ProbeFail))
                                OnLogTrace("Probe failed");
                            if (resStatus.Contains(ProbeStatus.Fail))
                                OnLogTrace("Probe failed");
                            if (resStatus.Contains(ProbeStatus.ConfigureFail))
                                OnLogTrace("Configuration failed");

                            // A probe failure other than busy ends the poll as NoResponse but
                            // leaves m_ConfigSend as it is, so no configuration is sent on the
                            // next poll.
                            result = m_Status.ChangeStateTo(MachineState.NoResponse);
                            OnMessageReceived(result);
                            return;
                        }
                    }
                    else
                    {
                        // A good probe clears the flag, so the loop ends after this pass and the
                        // count check below cannot fire.
                        busyWaiting = false;
                    }
                    // count grows on every pass, and a pass repeats only after a busy probe, so
                    // the third busy probe in a row ends the poll as NoResponse.
                    if (busyWaiting && count == 3)
                    {
                        OnLogTrace("Busy wait 3 strikes, this indicates the machine has sent busy for the last 3+ minutes." +
                                    " Reporting no response instead.");
                        result = m_Status.ChangeStateTo(MachineState.NoResponse);
                        OnMessageReceived(result);
                        return;
                    }
                } while (busyWaiting);

                // coming out of no response.
                if (m_Status.CurrentState == MachineState.NoResponse)
                {
                    // Responding is entered only from NoResponse. When the state is ErrorResponse
                    // or an earlier machine state, no transition is reported here.
                    result = m_Status.ChangeStateTo(MachineState.Responding);
                    OnMessageReceived(result);
                }

                foreach (string line in output)
                {
                    OnLogTrace("Probe line: '{0}'", line);
                }

                // Reached only after a good probe or a run of busy replies that ended in a good
                // probe, so output holds the probe lines at this point.
                if (!output[0].Contains(ProbeStatus.ProbeOK))
                {
                    OnLogTrace("Probe failed. no probe ok. resetting");
                    result = m_Status.ChangeStateTo(MachineState.NoResponse);
                    OnMessageReceived(result);

                    
                    // Reset count so the dll configures next time
                    m_ConfigSend.Reset(1);
                    return;
                }

                // Only a poll with a confirmed probe reaches the machine state read.
                ProcessState();
            } catch (Exception e)
            {
                // Any exception during the poll is reported as ErrorResponse. m_ConfigSend is not
                // reset, so the configuration is not sent again.
                result = m_Status.ChangeStateTo(MachineState.ErrorResponse);
                OnMessageReceived(result);

                OnLogTrace("Error response: {0}\r\nStack Trace: {1}", e.Message, e.StackTrace);
            } finally
            {
                try
                {
                    // Runs on every path, so each poll opens and closes its own connection. A
                    // failed disconnect also moves the state to ErrorResponse.
                    SecureWrap.Disconnect();
                } catch
                {
                    result = m_Status.ChangeStateTo(MachineState.ErrorResponse);
                    OnMessageReceived(result);
                }
            }
        }

        private void ReportGetResponseStatus(ResponseStatusEnum result)
        {
            // inform if error
            if (result == ResponseStatusEnum.NoSecureObject)
            { // Secure object not created.
                OnLogError("No secure object, probe failed.");
                OnLogTrace("No secure object, probe failed.");
            }
            if (result == ResponseStatusEnum.MemoryError)
            { // insufficient memory for additionalStatusMessage.
                OnLogTrace("Memory error, one of the memory arguments was not large enough.");
            }
            if (result == ResponseStatusEnum.FailedException)
            { // An internal exception occurred while trying to extra response status
                OnLogError("An Exception occurred while trying to obtain the response");
                OnLogTrace("An Exception occurred while trying to obtain the response");
            }
            if (result == ResponseStatusEnum.NullPointer)
            { // null pointer on GetResponseStatus.
                OnLogTrace("Null pointer on GetResponseStatus.");
            }
            if (result == ResponseStatusEnum.ConfigurationFail)
            { // Unable to configure driver.
                OnLogTrace("Probe failed, no Configuration.");
            }
        }

        private void ProcessState()
        {
            string result;
            string responseOut, responseValue, quality;
            // Response 0 holds the status value and response 1 the alarm text. Both are read
            // before either is checked.
            SecureWrap.GetResponseAt(0, out responseOut, out responseValue, out quality);
            string alarmResponseOut, alarmResponseValue, alarmOverallQuality;
            SecureWrap.GetResponseAt(1, out alarmResponseOut, out alarmResponseValue, out alarmOverallQuality);

            // If either reading is not Current, the poll returns without a state change, so the
            // previous state stays reported.
            if ((quality != ProbeQuality.Current) || (alarmOverallQuality != ProbeQuality.Current))
                return;

            // A value that matches none of the three groups also leaves the state unchanged.
            if (responseValue == StatusResults.Cycle1 || responseValue == StatusResults.Cycle2)
            {
                result = m_Status.ChangeStateTo(MachineState.Cycle);
                OnMessageReceived(result);
            } else if(responseValue == StatusResults.Idle1 || responseValue == StatusResults.Idle2)
            {
                result = m_Status.ChangeStateTo(MachineState.Disconnected);
                OnMessageReceived(result);
            } else if(AlarmResults.IsAlarmValue(responseValue))
            {
                // The alarm information is built from the alarm text from response 1, an empty
                // string, and the status value parsed as an integer.
                result = m_Status.ChangeStateTo(MachineState.Alarm, new BasicAlarmInformation(alarmResponseValue, string.Empty, int.Parse(responseValue)));
                OnMessageReceived(result);
            }
        }

        protected override bool ProtocolConnect()
        {
            // No network connection is made here; ProtocolPoll connects on each tick.
            StartPolling();
            return true;
        }

        protected override bool ProtocolDisconnect()
        {
            StopPolling();
            return true;
        }

        /// <summary>
        /// Returns false before anything changes for a null or invalid config, so the previous
        /// settings and state machine stay in use.
        /// </summary>
        protected override bool ProtocolLoadSettings(DeviceConfig machineConfig)
        {
            if (machineConfig == null)
                return false;

            if (!ValidateConfiguration(machineConfig))
                return false;

            m_Settings = new SecureCincinnatiCM100Configuration(machineConfig);
            m_ConfigSend.Reset(1);
            m_Status = new StatusStateMachine();

            // Disconnected always has empty start and end responses. Every other state gets its
            // configured text only when its Enable flag is set, and an empty string otherwise.
            m_Status.StateStartResponses[MachineState.Disconnected] = m_Status.StateEndResponses[MachineState.Disconnected] = String.Empty;
            m_Status.StateStartResponses[MachineState.Cycle] = m_Settings.MachineStatus.EnableCycle ? m_Settings.MachineStatus.StartCycle : string.Empty;
            m_Status.StateEndResponses[MachineState.Cycle] = m_Settings.MachineStatus.EnableCycle ? m_Settings.MachineStatus.EndCycle : string.Empty;

            m_Status.StateStartResponses[MachineState.Alarm] = m_Settings.MachineStatus.EnableAlarm ? m_Settings.MachineStatus.StartAlarm : string.Empty;
            m_Status.StateEndResponses[MachineState.Alarm] = m_Settings.MachineStatus.EnableAlarm ? m_Settings.MachineStatus.EndAlarm : string.Empty;

            m_Status.StateStartResponses[MachineState.NoResponse] = m_Settings.ConnectionStatus.EnableNoResponse ? m_Settings.ConnectionStatus.StartNoResponse : String.Empty;
            m_Status.StateEndResponses[MachineState.NoResponse] = m_Settings.ConnectionStatus.EnableNoResponse ? m_Settings.ConnectionStatus.EndNoResponse : String.Empty;

            m_Status.StateStartResponses[MachineState.ErrorResponse] = m_Settings.ConnectionStatus.EnableErrorResponse ? m_Settings.ConnectionStatus.StartErrorResponse : string.Empty;
            m_Status.StateEndResponses[MachineState.ErrorResponse] = m_Settings.ConnectionStatus.EnableErrorResponse ? m_Settings.ConnectionStatus.EndErrorResponse : string.Empty;

            m_Status.StateStartResponses[MachineState.Unavailable] = m_Settings.ConnectionStatus.EnableUnavailable ? m_Settings.ConnectionStatus.StartUnavailable : string.Empty;
            m_Status.StateEndResponses[MachineState.Unavailable] = m_Settings.ConnectionStatus.EnableUnavailable ? m_Settings.ConnectionStatus.EndUnavailable : string.Empty;

            // Sets the polling period from the configured poll preference.
            PollTimeoutInMilliSeconds = m_Settings.PollTimers.GetPollPreferenceInMilliseconds();

            return true;
        }
        #endregion

        private bool SendConfiguration()
        {
            // Adds the database path as the DBNM protocol element before Configure is called.
            SecureWrap.AddProtocolElement("DBNM", m_Settings.DatabasePath);

            // A buffer of Int16.MaxValue (32767) bytes is passed together with that same length
            // for the driver's configuration result.
            byte[] configResult = new byte[Int16.MaxValue];
            return SecureWrap.Configure(configResult, Int16.MaxValue);
        }
        #region Private Configuration Method(s)
        /// <summary>
        /// Accepts any config that is not null.
        /// </summary>
        private static bool ValidateConfiguration(DeviceConfig machineConfig)
        {
            if (machineConfig == null)
                return false;

            return true;
        }
        #endregion
    }
}
