/*
 * Poll-based terminal plugin that, on each poll, downloads an XML packet through TeldazoDevice and
 * turns it into a machine status, an optional program override and cycle values. The results go
 * through DeviceStateMachine, and the transition text it returns is forwarded with
 * OnMessageReceived. ProtocolLoadSettings must run first, because it creates the configuration,
 * the device and the parser that every other method dereferences. ProtocolPoll then runs the steps
 * in a fixed order: status, program number, and the override, tool and output readings only while
 * the machine is cycling. Every poll ends by unloading the parser, so packet data never carries
 * over to the next poll.
 */
using System;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.Policies;

namespace SelleTor
{
    /// <summary>
    /// Simple terminal plugin that polls an address for xml data to parse and determine state. 
    /// IMPORTANT NOTE: This terminal implementation does not support multithreading so it is
    /// IsAlwaysRefeshPossible, and the plugin framework will disconnect when each poll is finished.
    /// </summary>
    [System.Security.Permissions.FileIOPermission(System.Security.Permissions.SecurityAction.Demand)]
    public class TeldazoTerminal : PollBasedTerminal
    {
        /// <summary>
        /// Holds the status, program override, counter and spindle/feed/rapid states across polls;
        /// its current status decides isProtocolResponding and whether cycle values are read.
        /// </summary>
        private readonly DeviceStateMachine m_StateMachine = new DeviceStateMachine();
        /// <summary>
        /// Gates the ProcessSystemInformation call in ProtocolPoll; it is reset to 1 on every poll
        /// that finds the device disconnected.
        /// </summary>
        private readonly DoOnlyCount m_MachineInformationPolicy = new DoOnlyCount(1);

        #region Local Variables

        // m_Configuration and m_Device must be loaded later in the product lifecycle
        private TeldazoMachineConfig m_Configuration;
        /// <summary>
        /// Created in ProtocolLoadSettings together with its Parser; isConnected reflects only the
        /// result of the most recent GetXMLContent call.
        /// </summary>
        private TeldazoDevice m_Device;
        #endregion

        /// <summary>
        /// The protocol counts as responding unless the status state machine currently holds
        /// Comm_Not_Responding, which ProcessStatusChange passes to it whenever the device is not
        /// connected.
        /// </summary>
        protected override bool isProtocolResponding()
        {
            if (m_StateMachine.StatusState.CurrentState == MachineState.Comm_Not_Responding)
            {
                return false;
            }

            return true;
        }

        #region Implemented Plugin Methods
        /// <summary>
        /// This message is designed to be called once per poll-cycle,
        /// </summary>
        protected override void ProtocolPoll()
        {
            // if the connection fails we need to reflect that in the state machine
            var result = m_Device.GetXMLContent(m_Configuration.Address, m_Configuration.PollTimers.Timeout);
            // A false result means all three download attempts failed; the poll still continues so
            // that ProcessStatusChange can record Comm_Not_Responding.
            if (!result)
            {
                OnLogTrace("Three strike connection failed");
            }

            // if we fail to connect, the ProcessSystemInformation will bring itself back out

            m_MachineInformationPolicy.Apply(() =>
            {
                // Machine information is read only from a loaded packet; when the device is
                // disconnected, the policy is reset so that a later connected poll can run it
                // again.
                if (m_Device.isConnected)
                {
                    ProcessSystemInformation();
                }
                else
                {
                    m_MachineInformationPolicy.Reset(1);
                }
            });

            //First collect information on the state of the machine.
            var stateChangeResult = ProcessStatusChange();

            //if this is not good - it has given up.
            if (!stateChangeResult)
            { 
                // ProcessStatusChange returns false both for a disconnected device and for a
                // failed read or transition, so the rest of the poll is skipped rather than
                // reading cycle values from a missing or unreliable packet.
                OnLogTrace("Failed to get state change response from machine.");
                m_StateMachine.Reset();
                // The parser is unloaded on this early exit as well, so no packet survives into
                // the next poll.
                DoDisconnect();
                return;
            }

            //if we made it this far, the machine has responded.
            ProcessProgramNumber();

            //Now check if it's in a cycle.
            if (m_StateMachine.isCycling())
            {
                // These values are read only while the state machine reports a cycle; each method
                // checks its own Enabled flag first and logs, rather than throws, when a tag is
                // missing or unparsable.
                ProcessFeedRateOverride();
                ProcessRapidOverride();
                ProcessSpindleOverride();
                ProcessTool();
                ProcessFeedRateOutput();
                ProcessSpindleOutput();
                ProcessSpindleLoadOutput();
            }
            else
            {
                // Outside a cycle, no cycle values are read and NonCycleReset is called on the
                // state machine instead.
                m_StateMachine.NonCycleReset();
            }

            // Ends every completed poll by unloading the packet; the next poll's GetXMLContent
            // loads a fresh one.
            DoDisconnect(); 
        }

        /// <summary>
        /// Disconnecting only unloads the parser, and the method reports success whether or not the
        /// device was connected.
        /// </summary>
        protected override bool ProtocolDisconnect()
        {
            if (!m_Device.isConnected)
            {
                return true;
            }

            DoDisconnect();
            return true;
        }

        /// <summary>
        /// Connecting involves no network step: it returns true at once if the last download
        /// succeeded; otherwise it needs a non-null address and starts polling, leaving the first
        /// request to ProtocolPoll.
        /// </summary>
        protected override bool ProtocolConnect()
        {
            if (m_Device.isConnected)
            {
                return true;
            }

            if (m_Configuration.Address == null)
            {
                return false;
            }

            StartPolling();
            return true;
        }

        /// <summary>
        /// Must run before connect or poll. A null config is logged and rejected, which leaves
        /// m_Configuration and m_Device unset.
        /// </summary>
        protected override bool ProtocolLoadSettings(DeviceConfig machineConfig)
        {
            if (machineConfig == null)
            {
                OnLogError("Error Trying to load settings. Settings where null.");
                return false;
            }

            m_Configuration = new TeldazoMachineConfig(machineConfig);
            // The poll period comes from the poll speed configuration, which converts it to
            // milliseconds.
            PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();
            m_Device = new TeldazoDevice();
            m_Device.Parser = new Parser();

            // Binds each state machine section to its configuration section; because the fields
            // are passed by ref, the callee may also replace the field held in m_Configuration.
            m_StateMachine.InitializeStateMachine(ref m_Configuration.MachineStatus, ref m_Configuration.ConnectionStatus);
            m_StateMachine.InitializeProgramOverride(ref m_Configuration.ProgramOverride);
            m_StateMachine.InitializeCounters(ref m_Configuration.Counters);
            m_StateMachine.InitializeSpindleFeedRapid(ref m_Configuration.SpindleFeedRapid);

            // Runs last because it walks the program override entries of the configuration built
            // above.
            EnterpriseFeatureLogging();
            return true;
        }

        /// <summary>
        /// On a non-enterprise install, logs one error for each enabled program override entry. It
        /// only reports them; GetMachineStateWithOverrides separately applies overrides only when
        /// isEnterprise is true.
        /// </summary>
        private void EnterpriseFeatureLogging()
        {
            if (isEnterprise())
            {
                return;
            }

            foreach (var config in m_Configuration.ProgramOverride.Entries)
            {
                if (config.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Program Override: '{0}' - {1}", config.Index, config.Name);
                }
            }

        }


        #endregion

        #region Local Functions

        /// <summary>
        /// Turns the current packet into one status transition and forwards the resulting messages.
        /// It returns false for a disconnected device (after still sending the Comm_Not_Responding
        /// transition) or when any step throws, and true otherwise.
        /// </summary>
        private bool ProcessStatusChange()
        {
            // Starting at Comm_Not_Responding means a disconnected device is reported as not
            // responding.
            var machineState = MachineState.Comm_Not_Responding;
            var messageString = string.Empty;

            try
            {
                if (m_Device.isConnected)
                {
                    var result = GetMachineStateWithOverrides();
                    machineState = result.Item1;
                    // The program name is kept only when the state really is a program override;
                    // it later becomes the text of the override state.
                    if (machineState == MachineState.State_Program_Override && result.Item2 != null)
                    {
                        messageString = result.Item2;
                    }
                }
                else
                {
                    machineState = MachineState.Comm_Not_Responding;
                }
            }
            catch (Exception exception)
            {
                OnLogError("An error developed while polling the machine. The reported error was:\r\n{0}",
                    exception.Message);
                return false;
            }

            try
            {
                Alarm alarm = null;
                // An Alarm object exists only for Status_Alarm. int.Parse throws on a non-numeric
                // alarm number, and the catch below turns that into a false result before any
                // message is sent.
                if (machineState == MachineState.Status_Alarm)
                {
                    alarm = new Alarm();
                    alarm.Message = m_Device.Parser.AlarmMessage();
                    alarm.Number = int.Parse(m_Device.Parser.AlarmNumber().Trim());
                }

                // Leaving a program override is announced with ChangeStateToNoLongerOverride
                // before the new status transition is sent, so the messages arrive in that order.
                if (m_StateMachine.StatusState.CurrentState == MachineState.State_Program_Override &&
                    machineState != MachineState.State_Program_Override)
                {
                    var message = m_StateMachine.ProgramOverrideState.ChangeStateToNoLongerOverride();
                    OnMessageReceived(message);
                }

                var resultOfTransition = m_StateMachine.StatusState.ChangeStateTo(machineState, alarm);
                // Placeholders in the transition text are filled from the packet before sending;
                // for example, "\ProgramName" becomes the trimmed program name.
                resultOfTransition = ProcessStateVariables(resultOfTransition);
                OnMessageReceived(resultOfTransition);

                // For an override, the status message goes out first, followed by the override
                // state's own message carrying the matched program name.
                if (machineState == MachineState.State_Program_Override)
                {
                    resultOfTransition = m_StateMachine.ProgramOverrideState.ChangeStateTo(messageString);
                    OnMessageReceived(resultOfTransition);
                }
                // The Comm_Not_Responding transition has already been sent above; returning false
                // then makes ProtocolPoll reset the state machine and skip the rest of the poll.
                if (machineState == MachineState.Comm_Not_Responding)
                {
                    return false;
                }
            }
            catch (Exception exception)
            {
                OnLogError("An error developed while polling the machine. The reported error was:\r\n{0}",
                    exception.Message);
                return false;
            }

            // Logs recovery on the first poll whose previous state was Comm_Not_Responding and
            // whose current state is not, unless an override is active.
            if (m_StateMachine.StatusState.PreviousState == MachineState.Comm_Not_Responding &&
                m_StateMachine.StatusState.CurrentState != MachineState.Comm_Not_Responding &&
                !m_StateMachine.isOverride()
                )
            {
                OnLogError("No longer receiving 'No Response' from machine.");
            }

            return true;
        }

        /// <summary>
        /// Maps the packet to a MachineState plus an optional program override name. A missing
        /// state tag or any parser exception gives Comm_Error with no name, and an alarm message
        /// takes priority over the state text. With enterprise, the result may then be replaced by
        /// State_Program_Override.
        /// </summary>
        private Tuple<MachineState, string> GetMachineStateWithOverrides()
        {
            var machineState = MachineState.Unknown;
            string programOverrideState = null;

            string teldazoState;
            try
            {

                if (!m_Device.Parser.HasTeldazoState())
                {   
                    OnLogError("Error trying to read Teldazo State. XML lacks state tag");
                    return new Tuple<MachineState, string>(MachineState.Comm_Error, null);
                }
                teldazoState = m_Device.Parser.TeldazoState();

                // This machine can always report an alarm. Determine if it's an alarm.
                if (m_Device.Parser.HasAlarmMessage())
                {
                    // The presence of an alarm message alone decides Status_Alarm, and the state
                    // text read above is then ignored.
                    machineState = MachineState.Status_Alarm;
                }
                else
                {
                    // Mapping: RUN gives Status_Cycle_Start, STOP gives Status_Emergency_Stop,
                    // WAIT gives Status_Idle, MANUAL gives State_Manual and ERROR gives
                    // Comm_Error; NA and any other text give Unknown.
                    var teldazoConverted = teldazoState.ToTeldazoState();

                    switch (teldazoConverted)
                    {
                        case TeldazoState.Run:
                            machineState = MachineState.Status_Cycle_Start;
                            break;
                        case TeldazoState.Stop:
                            machineState = MachineState.Status_Emergency_Stop;
                            break;
                        case TeldazoState.Wait:
                            machineState = MachineState.Status_Idle;
                            break;
                        case TeldazoState.Manual:
                            machineState = MachineState.State_Manual;
                            break;
                        case TeldazoState.Error:
                            machineState = MachineState.Comm_Error;
                            break;
                        case TeldazoState.NotApplicable:
                            machineState = MachineState.Unknown;
                            break;
                    }
                }
            }
            catch (Exception exception)
            {
                OnLogError("Error trying to process machine state.\r\nError Message :{0}\r\n",
                    exception.Message);
                return new Tuple<MachineState, string>(MachineState.Comm_Error, null);
            }

            // if enterprise is supported, states that are enabled in the machine status configuration
            // (Alarm / E-Stop / MDI / Manual / Jog / FeedHold / SingleBlock) are kept as they are;
            // any other state may be replaced by the program override state
            if (isEnterprise())
            {
                // Example: an idle packet whose program name matches an enabled override entry
                // becomes State_Program_Override, whereas a Status_Alarm packet with EnableAlarm
                // set stays Status_Alarm even if the program matches.
                if (!(
                    (machineState == MachineState.Status_Alarm && m_Configuration.MachineStatus.EnableAlarm) ||
                    (machineState == MachineState.Status_Emergency_Stop && m_Configuration.MachineStatus.EnableEmergencyStop) ||
                    (machineState == MachineState.State_MDI && m_Configuration.MachineStatus.EnableMDI) ||
                    (machineState == MachineState.State_Manual && m_Configuration.MachineStatus.EnableManual) ||
                    (machineState == MachineState.State_Jog && m_Configuration.MachineStatus.EnableJog) ||
                    (machineState == MachineState.Feedhold && m_Configuration.MachineStatus.EnableFeedHold) ||
                    (machineState == MachineState.State_SingleBlock && m_Configuration.MachineStatus.EnableSingleBlock)))
                {
                    // get program override state (if it exists)
                    var overrideResult = GetProgramOverrideState(machineState);
                    machineState = overrideResult.Item1;
                    programOverrideState = overrideResult.Item2;
                }
            }

            return new Tuple<MachineState, string>(machineState, programOverrideState);
        }

        /// <summary>
        /// Returns State_Program_Override and the program name when the packet's program name
        /// exactly equals the Name of an enabled entry (case-sensitive). No enabled entry, a
        /// missing program name tag or a parser exception all return the given state with a null
        /// name.
        /// </summary>
        private Tuple<MachineState, string> GetProgramOverrideState(MachineState machineState)
        {
            // Checking first for any enabled entry avoids touching the parser when every override
            // is switched off.
            var enabledCheck = false;
            foreach (var entry in m_Configuration.ProgramOverride.Entries)
            {
                if (entry.Enabled)
                {
                    enabledCheck = true;
                    break;
                }
            }

            if (!enabledCheck)
            {
                return new Tuple<MachineState, string>(machineState, null);
            }

            var machineProgramName = string.Empty;
            try
            {
                if (!m_Device.Parser.HasProgramName())
                {
                    return new Tuple<MachineState, string>(machineState, null);
                }

                machineProgramName = m_Device.Parser.ProgramName();
            }
            catch
            {
                return new Tuple<MachineState, string>(machineState, null);
            }

            // The first enabled entry with a matching name wins; any later duplicates are never
            // reached.
            for (var iterator = 0; iterator < m_Configuration.ProgramOverride.Entries.Count; iterator++)
            {
                if (m_Configuration.ProgramOverride.Entries[iterator].Enabled && 
                    machineProgramName == m_Configuration.ProgramOverride.Entries[iterator].Name)
                {
                    return new Tuple<MachineState, string>(MachineState.State_Program_Override, machineProgramName);
                }
            }

            return new Tuple<MachineState, string>(machineState, null);
        }

        /// <summary>
        /// Replaces every "\ProgramName" in the text with the trimmed program name, or removes it
        /// when the packet has none. Example: "Run \ProgramName" with the name " P100 " becomes
        /// "Run P100". On a parser exception, the text is returned with the placeholder still in
        /// it.
        /// </summary>
        private string ProcessProgramNameStateVariable(string result)
        {
            if (!result.Contains("\\ProgramName"))
            {
                return result;
            }

            try
            {
                if (!m_Device.Parser.HasProgramName())
                {
                    result = result.Replace("\\ProgramName", string.Empty);
                    return result;
                }

                var programName = m_Device.Parser.ProgramName().Trim();
                result = result.Replace("\\ProgramName", programName);
            }
            catch
            {
                return result;
            }
            return result;
        }

        /// <summary>
        /// Same pattern for "\ToolNumber": "Tool \ToolNumber" with the tool " 7 " becomes "Tool 7";
        /// a missing tool tag removes the placeholder, and an exception leaves it as it is.
        /// </summary>
        private string ProcessToolIDStateVariable(string result)
        {
            if (!result.Contains("\\ToolNumber"))
            {
                return result;
            }

            try
            {
                if (!m_Device.Parser.HasToolID())
                {
                    result = result.Replace("\\ToolNumber", string.Empty);
                    return result;
                }

                var toolNumber = m_Device.Parser.ToolID().Trim();
                result = result.Replace("\\ToolNumber", toolNumber);
            }
            catch
            {
                return result;
            }
            return result;
        }

        /// <summary>
        /// The program name is substituted before the tool number, and both work on the same
        /// string, so either placeholder may appear anywhere in it.
        /// </summary>
        private string ProcessStateVariables(string result)
        {
            result = ProcessProgramNameStateVariable(result);
            result = ProcessToolIDStateVariable(result);
            return result;
        }

        /// <summary>
        /// Writes the machine information text through OnLogError; any parser exception is logged
        /// and swallowed so the poll continues.
        /// </summary>
        private void ProcessSystemInformation()
        {
            try
            {
                var machineInfo = m_Device.Parser.MachineInformation();
                OnLogError(machineInfo);
            }
            catch (Exception exception)
            {
                OnLogError(exception.Message);
                OnLogTrace("Failed to read machine information from parser");
            }
        }

        /// <summary>
        /// Only clears the parser's packet; there is no connection to close, because each download
        /// opens and disposes its own WebClient.
        /// </summary>
        private void DoDisconnect()
        {
            m_Device.Parser.UnLoad();
        }

        /// <summary>
        /// Reads the spindle load as an integer. A missing tag, a non-integer value such as "12.5",
        /// or a parser exception is logged, and no transition is sent.
        /// </summary>
        private void ProcessSpindleLoadOutput()
        {
            if (!m_StateMachine.SpindleLoadState.Enabled) return;

            int spindleLoad;

            try
            {
                if (!m_Device.Parser.HasSpindleLoad())
                {
                    OnLogError("Error while trying to read Spindle Load.\r\nThe spindle load value doesn't exist in the XML.\r\n");
                    return;
                }

                var stringValue = m_Device.Parser.SpindleLoad();
                if (!int.TryParse(stringValue, out spindleLoad))
                {
                    OnLogError("Error while trying to read Spindle Load.\r\nTag value reads: [{0}]\r\n", stringValue);
                    return;
                }
            }
            catch (Exception exception)
            {
                OnLogError("Error while trying to read Spindle Load.\r\nMessage: {0}\r\nStack Trace: {1}",
                    exception.Message,
                    exception.StackTrace);
                return;
            }

            // As with the other numeric outputs, the transition text is sent with a trailing line
            // break.
            var messageToSend = m_StateMachine.SpindleLoadState.ChangeStateTo(spindleLoad);
            OnMessageReceived(string.Format("{0}\r\n", messageToSend));
        }

        /// <summary>
        /// This method uses the xml decoder object to retrieve the spindle velocity value from the xml and send it to state manager.
        /// Errors while reading or parsing the value are logged.
        /// </summary>
        private void ProcessSpindleOutput()
        {
            if (!m_StateMachine.SpindleState.Enabled) return;

            double spindle;

            try
            {
                if (!m_Device.Parser.HasSpindleSpeed())
                {
                    OnLogError("Error while trying to read Spindle Speed.\r\nThe spindle speed value doesn't exist in the XML.\r\n");
                    return;
                }
                var stringValue = m_Device.Parser.SpindleSpeed();
                // double.TryParse uses the current culture, so the decimal separator in the tag
                // must match it.
                if (!double.TryParse(stringValue, out spindle))
                {
                    OnLogError(string.Format("Error while trying to read Spindle Speed.\r\nTag value reads: [{0}]\r\n",
                        stringValue));
                    return;
                }
            }
            catch (Exception exception)
            {
                OnLogError(
                    "Error requesting spindle actual speed. Spindle monitoring disabled. Message: {0}\r\nStack Trace: {1}",
                    exception.Message,
                    exception.StackTrace);
                return;
            }

            var resultOfTransition = m_StateMachine.SpindleState.ChangeStateTo(spindle);
            OnMessageReceived(string.Format("{0}\r\n", resultOfTransition));
        }

        /// <summary>
        /// This method uses the xml decoder object to retrieve the actual feed rate value from the xml and send it to state manager.
        /// If reading the value fails, feed rate monitoring is disabled and the error is logged.
        /// </summary>
        private void ProcessFeedRateOutput()
        {
            if (!m_StateMachine.FeedRateState.Enabled) return;

            double actualFeedRate = 0;

            try
            {
                if (!m_Device.Parser.HasFeedRate())
                {
                    OnLogError("Error while trying to read the Feed Rate.\r\nThe Feed Rate value doesn't exist in the XML.\r\n");
                    return;
                }
                var stringValue = m_Device.Parser.FeedRate();
                if (!double.TryParse(stringValue, out actualFeedRate))
                {
                    OnLogError("Error while trying to read the Feed Rate.\r\nTag value reads: [{0}]\r\n", stringValue);
                    return;
                }
            }
            catch (Exception exception)
            {
                // Only an exception clears FeedRateEnable in the configuration; a missing tag or
                // unparsable value is just logged and tried again on the next poll.
                m_Configuration.SpindleFeedRapid.FeedRateEnable = false;
                OnLogError(
                    "Attempted to get feedrate, error reported. Feed rate monitoring disabled. Exception message was: " +
                    exception.Message + "\r\nStack Trace:\r\n" + exception.StackTrace);
                return;
            }

            var resultOfTransition = m_StateMachine.FeedRateState.ChangeStateTo(actualFeedRate);
            OnMessageReceived(string.Format("{0}\r\n", resultOfTransition));
        }

        /// <summary>
        /// Uses the xml decoder object to check whether xml packet has tool number. If it has one then it retrieves the tool number value from the xml and sends it to state manager.
        /// If reading the value fails, tool number monitoring is disabled and the error is logged.
        /// </summary>
        private void ProcessTool()
        {
            if (!m_StateMachine.ToolNumberState.Enabled) return;

            string toolId;
            try
            {
                if (!m_Device.Parser.HasToolID())
                {
                    OnLogError("Error while trying to read the Tool ID.\r\nThe Tool ID value doesn't exist in the XML.\r\n");
                    return;
                }
            
                toolId = m_Device.Parser.ToolID();
            }
            catch (Exception exception)
            {
                // Only an exception clears EnableToolNumber; a missing tag just logs and returns.
                m_Configuration.Counters.EnableToolNumber = false;
                OnLogError("Attempted to get Tool ID, error reported. Tool ID monitoring disabled. Exception message was: " +
                           exception.Message + "\r\nStack Trace:\r\n" + exception.StackTrace);
                return;
            }

            var result = m_StateMachine.ToolNumberState.ChangeStateTo(toolId);

            // A null, empty or whitespace-only result from the tool state is dropped rather than
            // sent.
            if (result == null || result.Trim() == string.Empty)
                return;

            OnMessageReceived(result);
        }
        
        /// <summary>
        /// Uses the xml decoder object to check whether xml packet has program number. If it has one then it retrieves the program number value from the xml and sends it to state manager.
        /// If reading the value fails, program number monitoring is disabled and the error is logged.
        /// </summary>
        private void ProcessProgramNumber()
        {
            if (!m_StateMachine.ProgramNumberState.Enabled) return;

            string programName;
            try
            {
                if (!m_Device.Parser.HasProgramName())
                {
                    OnLogError(
                        "Error while trying to read the Program Name.\r\nThe Program Name value doesn't exist in the XML.\r\n");
                    return;
                }
                programName = m_Device.Parser.ProgramName();
            }
            catch (Exception exception)
            {
                // Only an exception clears EnableProgramNumber; a missing tag is just logged.
                m_Configuration.Counters.EnableProgramNumber = false;
                OnLogError("Attempted to get Program Name, error reported. Program Name monitoring disabled. Exception message was: " +
                           exception.Message + "\r\nStack Trace:\r\n" + exception.StackTrace);
                return;
            }

            // The raw, untrimmed program name goes to the program number state, and the result is
            // sent without the trailing line break the numeric outputs add.
            var result = m_StateMachine.ProgramNumberState.ChangeStateTo(programName);
            OnMessageReceived(result);
        }

        /// <summary>
        /// Uses the xml decoder object to retrieve the spindle override value from the xml and send it to state manager.
        /// If reading the value fails, spindle override monitoring is disabled and the error is logged.
        /// </summary>
        private void ProcessSpindleOverride()
        {
            if (!m_StateMachine.SpindleOverrideState.Enabled) return;
            double spindleOverride;
            string stringValue;
            short overridePercent = 0;

            try
            {
                if (!m_Device.Parser.HasSpindleOverride())
                {
                    OnLogError(
                        "Error while trying to read the Spindle Override.\r\nThe Spindle Override value doesn't exist in the XML.\r\n");
                    return;
                }

                stringValue = m_Device.Parser.SpindleOverride();
                if (!double.TryParse(stringValue, out spindleOverride))
                {
                    OnLogError(
                        "Error while trying to read the Spindle Override.\r\nTag value reads: [{0}]\r\n",
                        stringValue);
                    return;
                }

                // The tag holds a fraction that is turned into a percent and truncated toward
                // zero: 1.25 gives 125, and 0.999 gives 99.
                overridePercent = (short) (spindleOverride*100);
            }
            catch (Exception exception)
            {
                // An exception here clears SpindleOverrideEnable in the configuration; parse
                // failures are only logged.
                m_Configuration.SpindleFeedRapid.SpindleOverrideEnable = false;
                OnLogError(
                    "Attempted to get Spindle Override, error reported. Spindle Override monitoring disabled. Exception message was: " +
                    exception.Message + "\r\nStack Trace:\r\n" + exception.StackTrace);
                return;
            }

            var resultOfTransition = m_StateMachine.SpindleOverrideState.ChangeStateTo(overridePercent);
            OnMessageReceived(string.Format("{0}\r\n", resultOfTransition));
        }

        /// <summary>
        /// Uses the xml decoder object to retrieve the rapid override value from the xml and send it to state manager.
        /// Errors while reading or parsing the value are logged.
        /// </summary>
        private void ProcessRapidOverride()
        {
            if (!m_StateMachine.RapidOverrideState.Enabled) return;

            double rapidOverride = 0;
            string stringValue;
            short overridePercent = 0;

            try
            {
                if (!m_Device.Parser.HasRapidOverride())
                {
                    OnLogError(
                        "Error while trying to read the Rapid Override.\r\nThe Rapid Override value doesn't exist in the XML.\r\n");
                    return;
                }
                stringValue = m_Device.Parser.RapidOverride();
                if (!double.TryParse(stringValue, out rapidOverride))
                {
                    OnLogError(
                        "Error while trying to read the Rapid Override.\r\nTag value reads: [{0}]\r\n",
                        stringValue);
                    return;
                }
                // Same fraction-to-percent conversion as the spindle override: 0.5 gives 50.
                overridePercent = (short) (rapidOverride*100);
            }
            catch (Exception exception)
            {
                // Unlike the spindle override, an exception here leaves the rapid override
                // configuration unchanged.
                OnLogError("Unable to process Rapid Override value. Error was [{0}]\r\n",
                           exception.Message);
                return;
            }

            var resultOfTransition = m_StateMachine.RapidOverrideState.ChangeStateTo(overridePercent);
            OnMessageReceived(string.Format("{0}\r\n", resultOfTransition));
        }

        /// <summary>
        /// Uses the xml decoder object to retrieve the feed rate override value from the xml and send it to state manager.
        /// Errors while reading or parsing the value are logged.
        /// </summary>
        private void ProcessFeedRateOverride()
        {
            if (!m_StateMachine.FeedRateOverrideState.Enabled) return;

            short overridePercent;
            string stringValue;
            double feedRateOverride;

            try
            {
                if (!m_Device.Parser.HasFeedRateOverride())
                {
                    OnLogError(
                        "Error while trying to read the Feedrate Override.\r\nThe Feedrate Override value doesn't exist in the XML.\r\n");
                    return;
                }
                stringValue = m_Device.Parser.FeedRateOverride();
                if (!double.TryParse(stringValue, out feedRateOverride))
                {
                    OnLogError(
                        "Error while trying to read the Feedrate Override.\r\nTag value reads: [{0}]\r\n",
                        stringValue);
                    return;
                }
                // Example: "1.1" parses to a double, and 1.1*100 evaluates to 110.00000000000001,
                // which truncates to 110.
                overridePercent = (short) (feedRateOverride*100);
            }
            catch (Exception exception)
            {
                OnLogError("Unable to process Feedrate Override value. Error was [{0}]\r\n",
                           exception.Message);
                return;
            }

            var resultOfTransition = m_StateMachine.FeedRateOverrideState.ChangeStateTo(overridePercent);
            OnMessageReceived(string.Format("{0}\r\n", resultOfTransition));
        }

        /// <summary>
        /// Uses the xml to retrieve the program value from the xml and send it to state manager.
        /// Errors while reading the program name are logged.
        /// This differs from Program Number in that this is a more verbose program name, containing extension and
        /// potentially things like path.
        /// </summary>
        private void ProcessProgramName()
        {
            // Shares ProgramNumberState with ProcessProgramNumber but sends only the file-name
            // part; a program name of "C:\progs\part1.nc" gives "part1.nc".
            if (!m_StateMachine.ProgramNumberState.Enabled) return;

            var programName = string.Empty;
            var fileName = string.Empty;

            try
            {
                if (!m_Device.Parser.HasProgramName())
                {
                    OnLogError(
                        "Error while trying to read the Program Name.\r\n" +
                        "The" +
                        "Program Name value doesn't exist in the XML.\r\n");
                    return;
                }
                programName = m_Device.Parser.ProgramName();

                try
                {
                    // Path.GetFileName can throw on characters that are invalid in a path, and
                    // that case is logged separately from parser failures.
                    fileName = System.IO.Path.GetFileName(programName);
                }
                catch
                {
                    OnLogError("Error while trying to determine program name with extension.\r\nTag value reads: [{0}]\r\n",
                        programName);
                    return;
                }
            } 
            catch (Exception exception)
            {
                OnLogError("Unable to process Program Name value. Error was [{0}]\r\n",
                           exception.Message);
                return;
            }

            var resultOfTransition = m_StateMachine.ProgramNumberState.ChangeStateTo(fileName);
            OnMessageReceived(string.Format("{0}\r\n", resultOfTransition));
        }
        #endregion
    }
}
