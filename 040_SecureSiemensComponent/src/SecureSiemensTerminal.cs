/*
 * Polls a machine-tool controller through a Device object and turns its readings into
 * state-machine messages. ProtocolLoadSettings must run first: it builds m_Configuration,
 * initialises the shared DeviceStateMachine and the per-tag and per-threshold machines, and
 * creates m_Device. Each poll connects and runs the one-time tag loading and configuration. It
 * then probes, retrying while busy, and reads status, program name, part count, tags and
 * thresholds, plus feed and spindle values while Cutting, before disconnecting in a finally block.
 * Each reading goes to a state machine whose returned message is raised through OnMessageReceived,
 * while failures go to OnLogError or OnLogTrace. Tags past index 9, threshold tags and program
 * overrides are honoured only when isEnterprise() is true.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using SecureSiemensComponent.SecureSiemensDevice;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Secure;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.Policies;
using Predator.Strings;


namespace SecureSiemensComponent
{
    using System.Collections.Generic;

    [System.Security.Permissions.FileIOPermission(System.Security.Permissions.SecurityAction.Demand)]
    public class SecureSiemensTerminal : PollBasedTerminal
    {
        #region Fields
        /// <summary>
        /// Built by ProtocolLoadSettings; every Process method reads it, so no poll can work before
        /// settings are loaded.
        /// </summary>
        private SecureSiemensConfiguration m_Configuration;
        /// <summary>
        /// Recreated by CreateDevice on each settings load, and connected and disconnected within
        /// each ProtocolPoll rather than held open between polls.
        /// </summary>
        private Device m_Device;
        /// <summary>
        /// Holds the status, program name, counter, override, spindle and feed sub-machines; each
        /// reading becomes an outgoing message through one of these.
        /// </summary>
        private DeviceStateMachine m_StateMachine = new DeviceStateMachine();
        /// <summary>
        /// One machine per tag entry in entry order, so index i here pairs with configuration entry
        /// i and the device element "Tag"+i.
        /// </summary>
        private List<TagStateMachine> m_TagStateMachines = new List<TagStateMachine>();
        /// <summary>
        /// Same index pairing as the tag list, for threshold entries and the "Threshold"+i
        /// elements.
        /// </summary>
        private List<SpindleFeedStyleStateMachine> m_ThresholdStateMachines = new List<SpindleFeedStyleStateMachine>();
        /// <summary>
        /// Guards the system-information dump; nothing in this class resets it, unlike
        /// m_ConfigurePolicy.
        /// </summary>
        private DoOnlyCount m_SeriesInfoPolicy = new DoOnlyCount(1);
        /// <summary>
        /// Guards tag loading and device configuration; it is re-armed with Reset(1) on settings
        /// load, after a setup exception and when the probe reports NoBackend.
        /// </summary>
        private DoOnlyCount m_ConfigurePolicy = new DoOnlyCount(1);
        #endregion
        public SecureSiemensTerminal()
        {
        }

        /// <summary>
        /// Only NoResponse counts as not responding; Abort, Setup and every other status still
        /// report true.
        /// </summary>
        protected override bool isProtocolResponding()
        {
            if (m_StateMachine.StatusState.CurrentState == MachineState.NoResponse)
                return false;

            return true;
        }

        /// <summary>
        /// Every early return below still passes through the finally block, so DoDisconnect runs on
        /// every exit path, including after Connect itself threw.
        /// </summary>
        protected override void ProtocolPoll()
        {
            string message;
            try
            {
                // connect to probe.
                try
                {
                    m_Device.Connect();
                }
                catch (Exception e)
                {
                    // A failed connect is reported as Abort, not NoResponse, and skips
                    // configuration and probing for this cycle.
                    message = m_StateMachine.StatusState.ChangeStateTo(MachineState.Abort);
                    OnMessageReceived(message); // this is for state tracking
                    OnLogTrace(e.Message);
                    return; // no point in proceeding if we can't connect
                }
                // Tag loading and device configuration run once per settings load; the catch
                // re-arms the policy with Reset(1) so a failed setup is retried on the next poll
                // rather than leaving the device half configured.
                this.m_ConfigurePolicy.Apply(() =>
                {
                    try
                    {
                        LoadTagRequests();
                        LoadThresholdTagRequests();
                        SetupTagRequests();
                    }
                    catch (Exception e0)
                    {
                        message = m_StateMachine.StatusState.ChangeStateTo(MachineState.Abort);
                        OnMessageReceived(message); // this is for state tracking
                        OnLogTrace(e0.Message);
                        m_ConfigurePolicy.Reset(1);
                        return;
                    }
                });

                // send probe request
                string status, statusMessage;
                // wait is set only after a busy reply, and busyStrikes counts probe attempts in
                // this poll; the loop ends on success, on a non-busy failure or on the third busy
                // reply.
                var wait = false;
                var busyStrikes = 0;

                do
                {
                    busyStrikes++;
                    bool result = m_Device.Probe();

                    if (result == false)
                    {
                        // get error and log
                        var probeResult = m_Device.GetResponseStatus(out status, out statusMessage);

                        // Status and message come from GetResponseStatus and are traced before the
                        // failure is classified below.
                        OnLogTrace(@"Probe Failed - Status:'{0}' Message: '{1}'", status, statusMessage);
                        ReportGetResponseStatus(probeResult);

                        // NoBackend re-arms m_ConfigurePolicy so the next poll reloads tags and
                        // reconfigures the device before probing again.
                        if (probeResult == ResponseStatusEnum.NoBackend)
                        {
                            message = m_StateMachine.StatusState.ChangeStateTo(MachineState.NoResponse);
                            OnMessageReceived(message); // this is for state tracking
                            m_ConfigurePolicy.Reset(1);
                            return;
                        }

                        // Busy is matched as a substring of the status text; each busy reply
                        // sleeps one minute on the polling thread before retrying.
                        if (status.Contains(ProbeStatus.Busy))
                        {
                            // wait some amount of time before trying again
                            Thread.Sleep(new TimeSpan(0, 1, 0));
                            OnLogTrace("Probe was busy. waiting again.");
                            wait = true;
                        }
                        else
                        {
                            // These three checks only add trace lines, and more than one can fire;
                            // whatever the non-busy status, this poll ends as NoResponse.
                            if (status.Contains(ProbeStatus.ProbeFail))
                            {
                                OnLogTrace("Probe failed");
                            }

                            if (status.Contains(ProbeStatus.Fail))
                            {
                                OnLogTrace("Probe failed");
                            }

                            if (status.Contains(ProbeStatus.ConfigureFail))
                            {
                                OnLogTrace("Configuration failed");
                            }

                            // Unlike the NoBackend path, this does not re-arm m_ConfigurePolicy,
                            // so the next poll probes without reconfiguring.
                            message = m_StateMachine.StatusState.ChangeStateTo(MachineState.NoResponse);
                            OnMessageReceived(message); // this is for state tracking
                            return;
                        }
                    }
                    else
                    {
                        wait = false;
                    }

                    // Trace: busy on attempts 1 and 2 loops with busyStrikes 1 and 2, and a third
                    // busy reply sets busyStrikes to 3 and reports NoResponse after about three
                    // minutes asleep. A success on any attempt clears wait and leaves the loop.
                    if (wait && busyStrikes == 3)
                    {
                        // This represents that Probe has been busy for over 3+ cycles, instead of waiting, report that we are not connected
                        OnLogTrace("Busy wait 3 strikes, this indicates the machine has sent busy for the last 3+ minutes. Reporting no response instead.");
                        message = m_StateMachine.StatusState.ChangeStateTo(MachineState.NoResponse);
                        OnMessageReceived(message); // this is for state tracking
                        return;
                    }

                } while (wait);

                // After a successful probe a NoResponse status is first moved to Setup, emitting a
                // tracking message before the real status is read.
                if (m_StateMachine.StatusState.CurrentState == MachineState.NoResponse)
                {
                    message = m_StateMachine.StatusState.ChangeStateTo(MachineState.Setup);
                    OnMessageReceived(message); // this is for state tracking
                }

                this.m_SeriesInfoPolicy.Apply(() =>
                {
                    ProcessSystemInformation();
                });

                // False means the status read came back as NoResponse; the state machine is reset
                // and every later read in this poll is skipped.
                bool statusChangeResult = ProcessStatusChange();

                if (!statusChangeResult)
                {
                    OnLogTrace("Failed to get state change response from machine.");
                    m_StateMachine.Reset();
                    return;
                }

                // Program name and part count are read in every reported status, not only while
                // cutting.
                ProcessProgramName();
                ProcessPartCount();

                // these set their own logging
                ProcessTagRequests();
                ProcessThresholdTagRequests();

                // Feed and spindle values are read only while Cutting; any other status calls
                // NonCycleReset instead.
                if (m_StateMachine.StatusState.CurrentState == MachineState.Cutting)
                {
                    ProcessFeedRateOverride();
                    ProcessSpindleOverride();
                    ProcessFeedRateOutput();
                    ProcessSpindleOutput();
                    ProcessSpindleLoadOutput();
                }
                else
                {
                    m_StateMachine.NonCycleReset();
                }
            }
            catch (Exception e)
            {
                // Any exception not handled inside an individual Process method lands here and is
                // reported as Abort with its stack trace.
                message = m_StateMachine.StatusState.ChangeStateTo(MachineState.Abort);
                OnMessageReceived(message); // this is for state tracking
                OnLogTrace("Error response: {0}\r\nStack Trace: {1}", e.Message, e.StackTrace);
            }
            finally
            {
                DoDisconnect();
            }
        }

        /// <summary>
        /// Checks exactly the first ten override entries by position, so the list needs at least
        /// ten entries. isEnterprise() is evaluated first, so on a non-enterprise install the
        /// entries are never read.
        /// </summary>
        private bool ProgramOverridesExist()
        {
            var overrides = this.m_Configuration.ProgramOverride.Entries;
            return isEnterprise() && (overrides[0].Enabled
                                      || overrides[1].Enabled
                                      || overrides[2].Enabled
                                      || overrides[3].Enabled
                                      || overrides[4].Enabled
                                      || overrides[5].Enabled
                                      || overrides[6].Enabled
                                      || overrides[7].Enabled
                                      || overrides[8].Enabled
                                      || overrides[9].Enabled);
        }

        private void ProcessProgramName()
        {
            // Skipped when the program-name sub-machine is disabled by configuration.
            if (!m_StateMachine.ProgramNameState.Enabled)
                return;

            string name = string.Empty;
            try
            {
                var nameResult = m_Device.ProgramName();
                // A failure result and an exception are both written to the error and trace logs,
                // and leave the state machine untouched for this poll.
                if (nameResult.isFailure)
                {
                    OnLogError(nameResult.FailureMessage);
                    OnLogTrace(nameResult.FailureMessage);
                    return;
                }
                name = nameResult.Result;
            }
            catch (Exception e)
            {
                OnLogError(e.Message);
                OnLogTrace(e.Message);
                return;
            }

            // send result to state machine
            var message = m_StateMachine.ProgramNameState.ChangeStateTo(name);
            OnMessageReceived(string.Format("{0}\r\n", message));
        }

        private void ProcessTagRequests()
        {
            // Index i addresses the configuration entry, the matching TagStateMachine and the
            // device element "Tag"+i at once, so all three must come from the same entry list.
            for (int i = 0; i < this.m_Configuration.Tags.Entries.Count; i++)
            {
                // Non-enterprise installs stop at index 10, so only tags 0 to 9 are read; return
                // ends the whole loop because no later index can qualify.
                if (!isEnterprise() && i >= 10)
                {
                    // ignore enterprise tags when not enterprise.
                    return;
                }

                // Both a non-empty tag and an enabled machine are required, and machines for blank
                // or disabled entries were switched off in SetupTagStateMachines.
                if (!String.IsNullOrEmpty(this.m_Configuration.Tags[(uint)i].Tag) && this.m_TagStateMachines[i].Enabled)
                {
                    OnLogTrace(@"Reading Tag{0}", i);
                    var result = m_Device.GetDataElement("Tag" + i);
                    // A failed read is logged and the loop moves on, so one bad tag does not block
                    // the others.
                    if (result.isFailure)
                    {
                        OnLogError(result.FailureMessage);
                        continue;
                    }

                    var message = m_TagStateMachines[i].ChangeStateTo(result.Result);
                    OnMessageReceived(message + "\r\n");
                }
            }
        }

        private void ProcessThresholdTagRequests()
        {
            // Threshold tags are enterprise-only; nothing is read otherwise.
            if (!isEnterprise()) return;

            for (int i = 0; i < this.m_Configuration.ThresholdTags.Entries.Count; i++)
            {
                if (!String.IsNullOrEmpty(this.m_Configuration.ThresholdTags[(uint)i].Tag) && this.m_ThresholdStateMachines[i].Enabled)
                {
                    OnLogTrace(@"Reading Threshold{0}", i);
                    var result = m_Device.GetDataElement("Threshold" + i);
                    if (result.isFailure)
                    {
                        OnLogError(result.FailureMessage);
                        continue;
                    }

                    double val;
                    // double.TryParse without a culture uses the current culture, so "12.5" parses
                    // as 12.5 where the period is the decimal separator but may fail where it is
                    // the comma; unparseable values are logged and skipped.
                    if (!double.TryParse(result.Result, out val))
                    {
                        OnLogError(@"Tried to process Threshold{0}, but the result '{1}' was not a double.", i, result.Result);
                        continue;
                    }

                    var message = m_ThresholdStateMachines[i].ChangeStateTo(val);
                    OnMessageReceived(message + "\r\n");
                }
            }
        }

        /// <summary>
        /// Runs only inside m_ConfigurePolicy after both Load methods, so every data element is
        /// added to the device before Configure is called.
        /// </summary>
        private void SetupTagRequests()
        {
            // base
            OnLogTrace("Starting configuration.");
            // The channel is set before any request is added.
            m_Device.SetChannel(m_Configuration.SpindleHeadSide);

            if (this.m_Configuration.MachineStatus.EnableFeedHold)
                m_Device.SetFeedHoldRequest();
            // A single operation request serves the MDI, Jog and Auto status flags and is added if
            // any of the three is enabled.
            if (this.m_Configuration.MachineStatus.EnableMDI
                || this.m_Configuration.MachineStatus.EnableJog
                || this.m_Configuration.MachineStatus.EnableAuto)
                m_Device.SetOperationRequest();
            if (this.m_Configuration.SpindleFeedRapid.FeedRateOverrideEnable)
                m_Device.SetFeedRateOverrideRequest();
            if (this.m_Configuration.SpindleFeedRapid.SpindleEnable)
                m_Device.SetSpindleSpeedRequest();
            if (this.m_Configuration.SpindleFeedRapid.SpindleOverrideEnable)
                m_Device.SetSpindleOverrideRequest();
            if (this.m_Configuration.SpindleFeedRapid.SpindleLoadEnable)
                m_Device.SetSpindleLoadRequest();
            if (this.m_Configuration.Counters.EnablePartCount)
                m_Device.SetPartRequest();
            if (this.m_Configuration.Counters.EnableProgramName)
                m_Device.SetProgramNameRequest();
            if (this.m_Configuration.SpindleFeedRapid.FeedRateEnable)
                m_Device.SetFeedRateRequest();

            // Configure runs last, after every enabled request is set. An exception from any step
            // propagates to the caller's catch, which reports Abort and re-arms the policy.
            m_Device.Configure();
        }

        private void LoadThresholdTagRequests()
        {
            if (!isEnterprise())
                return;

            // Starting at -1 and incrementing first keeps index equal to the entry's position even
            // when entries are skipped. For example, enabled entries at positions 0 and 2 become
            // "Threshold0" and "Threshold2".
            int index = -1;
            foreach (ThresholdTagEntryConfig tagConfig in this.m_Configuration.ThresholdTags.Entries)
            {
                ++index;
                if (tagConfig.Enabled && !string.IsNullOrWhiteSpace(tagConfig.Tag))
                {
                    // load the threshold tag names into the device
                    m_Device.AddDataElement(@"Threshold" + index, tagConfig.Tag);
                }
            }
        }

        private void LoadTagRequests()
        {
            // load the tag names into the device
            int index = -1;
            foreach (TagEntryConfig tagConfig in this.m_Configuration.Tags.Entries)
            {
                ++index;
                // Same cut-off as ProcessTagRequests: non-enterprise installs register only
                // positions 0 to 9.
                if (!isEnterprise() && index >= 10)
                {
                    // ignore enterprise tags when not enterprise.
                    return;
                }

                // Disabled entries and blank or whitespace-only tags are not registered but still
                // use up their index.
                if (tagConfig.Enabled && !String.IsNullOrWhiteSpace(tagConfig.Tag))
                {
                    m_Device.AddDataElement(@"Tag" + index, tagConfig.Tag);
                }
            }
        }

        private void ReportGetResponseStatus(ResponseStatusEnum result)
        {
            // These are independent ifs, but result holds one value, so at most one branch logs.
            // Null and Exception go to both logs, the others to trace only, and any other value
            // logs nothing.
            if (result == ResponseStatusEnum.Null)
            {
                // normal
                OnLogError("No secure object, probe failed.");
                OnLogTrace("No secure object, probe failed.");
            }

            if (result == ResponseStatusEnum.NoMemory)
            {
                // unlikely
                OnLogTrace("Memory error, one of the memory arguments was not large enough.");
            }

            if (result == ResponseStatusEnum.Exception)
            {
                // extremely unlikely, indicates a possible internal error
                OnLogError("An Exception occurred while trying to obtain the response");
                OnLogTrace("An Exception occurred while trying to obtain the response");
            }

            if (result == ResponseStatusEnum.NullPointer)
            {
                // "impossible"?
                OnLogTrace("Null pointer on GetResponseStatus.");
            }

            if (result == ResponseStatusEnum.NoBackend)
            {
                // likely cause of errors
                OnLogTrace("Probe failed, no Configuration.");
            }
        }

        private void ProcessFeedRateOutput()
        {
            if (!m_StateMachine.FeedRateState.Enabled)
                return;

            int feedRate = 0;

            try
            {
                var request = m_Device.Feedrate();
                if (request.isFailure)
                {
                    // Unlike the other readers, a failure result here also disables feed rate
                    // monitoring, so later polls skip the read; nothing in this class turns it
                    // back on.
                    m_StateMachine.FeedRateState.Enabled = false;
                    OnLogError(@"Attempted to get feedrate, error reported. Feed rate monitoring disabled. Error {0}", request.FailureMessage);
                    return;
                }

                feedRate = request.Result;
            }
            catch (Exception e)
            {
                m_StateMachine.FeedRateState.Enabled = false;
                OnLogError(@"Attempted to get feedrate, error reported. Feed rate monitoring disabled. Exception message was: " + e.Message + "\r\nStack Trace:\r\n" +
                                   e.StackTrace);
                return;
            }

            // finally, send value to state machine
            var message = m_StateMachine.FeedRateState.ChangeStateTo(feedRate);
            OnMessageReceived(string.Format("{0}\r\n", message));
        }

        private void ProcessSpindleOutput()
        {
            if (!m_StateMachine.SpindleState.Enabled)
                return;

            double spindleSpeed = 0;

            try
            {
                var result = m_Device.SpindleSpeed();
                // A failure result only logs; the spindle stays enabled and is read again next
                // poll. Only an exception disables it.
                if (result.isFailure)
                {
                    OnLogError(result.FailureMessage);
                    OnLogTrace(result.FailureMessage);
                    return;
                }

                spindleSpeed = result.Result;
            }
            catch (Exception e)
            {
                m_StateMachine.SpindleState.Enabled = false;
                OnLogError(@"Error requesting spindle actual speed. Spindle monitoring disabled. Message: " + e.Message + "\r\nStack Trace: " + e.StackTrace);
                return;
            }

            // send value to state machine
            var message = m_StateMachine.SpindleState.ChangeStateTo(spindleSpeed);
            OnMessageReceived(string.Format("{0}\r\n", message));
        }

        private void ProcessSpindleLoadOutput()
        {
            if (!m_StateMachine.SpindleLoadState.Enabled)
                return;

            double spindleLoad;
            try
            {
                var result = m_Device.SpindleLoad();
                if (result.isFailure)
                {
                    OnLogError(result.FailureMessage);
                    OnLogTrace(result.FailureMessage);
                    return;
                }

                // The value is truncated to short before it reaches the state machine, e.g. 45.7
                // becomes 45 and -3.9 becomes -3. An exception here only logs and does not disable
                // the read.
                spindleLoad = result.Result;
            }
            catch (Exception e)
            {
                OnLogError("Error while trying to read Spindle Load.\r\nMessage: {0}\r\nStack Trace: {1}", e.Message, e.StackTrace);
                return;
            }

            // send to state machine
            var message = m_StateMachine.SpindleLoadState.ChangeStateTo((short)spindleLoad);
            OnMessageReceived(string.Format("{0}\r\n", message));
        }

        private void ProcessSpindleOverride()
        {
            if (!m_StateMachine.SpindleOverrideState.Enabled)
                return;

            double spindleOverride = 0;
            try
            {
                var result = m_Device.SpindleSpeedOverride();
                if (result.isFailure)
                {
                    OnLogError(result.FailureMessage);
                    OnLogTrace(result.FailureMessage);
                    return;
                }

                // Also truncated to short below, so an override of 99.9 is sent as 99.
                spindleOverride = result.Result;
            }
            catch (Exception e)
            {
                OnLogError(e.Message);
                OnLogTrace(e.Message);
                return;
            }

            // send result to state machine
            var message = m_StateMachine.SpindleOverrideState.ChangeStateTo((short)spindleOverride);
            OnMessageReceived(string.Format("{0}\r\n", message));
        }

        private void ProcessPartCount()
        {
            if (!m_StateMachine.PartCountState.Enabled)
                return;

            // Sent as its decimal string; a failed read leaves the previous count in the state
            // machine.
            int parts = 0;

            try
            {
                var result = m_Device.Parts();
                if (result.isFailure)
                {
                    OnLogError(result.FailureMessage);
                    OnLogTrace(result.FailureMessage);
                    return;
                }

                parts = result.Result;
            }
            catch (Exception e)
            {
                OnLogError(e.Message);
                OnLogTrace(e.Message);
                return;
            }

            // send result to state machine
            var message = m_StateMachine.PartCountState.ChangeStateTo(parts.ToString());
            OnMessageReceived(message);
        }

        private void ProcessFeedRateOverride()
        {
            if (!m_StateMachine.FeedRateOverrideState.Enabled)
                return;

            double overrideResult;

            try
            {
                var result = m_Device.FeedrateOverride();
                if (result.isFailure)
                {
                    OnLogError(result.FailureMessage);
                    OnLogTrace(result.FailureMessage);
                    return;
                }

                // Truncated to short below, like the spindle override.
                overrideResult = result.Result;
            }
            catch (Exception e)
            {
                OnLogError(e.Message);
                OnLogTrace(e.Message);
                return;
            }

            // send result to state machine
            var message = m_StateMachine.FeedRateOverrideState.ChangeStateTo((short)overrideResult);
            // An empty message means the sub-machine produced nothing to send, so nothing is
            // raised for this poll.
            if (message == string.Empty)
                return; // the state did not have enough information, this is just the wrong Tap

            OnMessageReceived(string.Format("{0}\r\n", message));
        }

        /// <summary>
        /// Order matters here: the override program name is sent, or cleared when leaving Override,
        /// before the status change is reported, and CurrentState is read before ChangeStateTo
        /// updates it.
        /// </summary>
        private bool ProcessStatusChange()
        {
            var programName = string.Empty;
            string message;
            // Item1 holds the status and alarm; Item2 holds the matching override program name, or
            // null.
            var tuple = GetMachineStateWithOverrides();
            var machineState = tuple.Item1.Item1;
            var machineAlarm = tuple.Item1.Item2;

            // get program name still, so we can but it somewhere
            if (machineState == MachineState.Override && tuple.Item2 != null)
            {
                programName = tuple.Item2;
            }

            // reset program name if no longer an override
            if (this.m_StateMachine.StatusState.CurrentState == MachineState.Override && machineState != MachineState.Override)
            {
                // CurrentState still holds last poll's status here. Example: Override last poll
                // and Cutting now sends the no-longer-override message first, then the Cutting
                // status below.
                message = this.m_StateMachine.ProgramOverrideState.ChangeStateToNoLongerOverride();
                OnMessageReceived(message);
            }

            // send program name
            if (machineState == MachineState.Override)
            {
                // While the override lasts, the program name is sent on every poll, not only when
                // it changes.
                message = this.m_StateMachine.ProgramOverrideState.ChangeStateTo(programName);
                OnMessageReceived(message);
            }

            // send result to state machine
            message = m_StateMachine.StatusState.ChangeStateTo(machineState, machineAlarm);
            OnMessageReceived(message);

            // NoResponse has still been passed to the status machine above before false is
            // returned.
            if (machineState == MachineState.NoResponse)
                return false;

            // Recovery from NoResponse is logged as an error only when no override is active.
            if (this.m_StateMachine.StatusState.PreviousState == MachineState.NoResponse &&
                this.m_StateMachine.StatusState.CurrentState != MachineState.NoResponse && !this.m_StateMachine.isOverride())
            {
                // Error no longer NoResponse
                OnLogTrace(@"PreviousState = {0}", this.m_StateMachine.StatusState.PreviousState.ToString());
                OnLogTrace(@"CurrentState = {0}", this.m_StateMachine.StatusState.CurrentState.ToString());
                OnLogTrace(@"isOverride = {0}", this.m_StateMachine.isOverride());
                OnLogError("No longer receiving 'No Response' from machine.");
            }

            return true;
        }

        /// <summary>
        /// Returns ((status, alarm), override program name); the program name is null unless an
        /// override matched.
        /// </summary>
        private Tuple<Tuple<MachineState, IAlarm>, string> GetMachineStateWithOverrides()
        {
            MachineState machineState;
            string programName = null;

            var result = m_Device.GetMachineStatus();

            if (result.isFailure)
            {
                // A failed status read becomes NoResponse with no alarm and no program name.
                return new Tuple<Tuple<MachineState, IAlarm>, string>(new Tuple<MachineState, IAlarm>(MachineState.NoResponse, null), null);
            }

            machineState = result.Result.Item1;

            // States whose own reporting is enabled keep priority: Alarm with EnableAlarm true
            // stays Alarm. Alarm with EnableAlarm false, Cutting or any other state is checked for
            // a program override and may become Override. The device alarm is kept either way.
            if (!(machineState == MachineState.Alarm && this.m_Configuration.MachineStatus.EnableAlarm)
                && !(machineState == MachineState.EmergencyStop && this.m_Configuration.MachineStatus.EnableEmergencyStop)
                && !(machineState == MachineState.MDI_Running && this.m_Configuration.MachineStatus.EnableMDI)
                && !(machineState == MachineState.JogRapid && this.m_Configuration.MachineStatus.EnableJog)
                && !(machineState == MachineState.FeedHold && this.m_Configuration.MachineStatus.EnableFeedHold))
            {
                var overrideResult = GetProgramOverrideState(machineState);
                machineState = overrideResult.Item1;
                programName = overrideResult.Item2;
            }

            return new Tuple<Tuple<MachineState, IAlarm>, string>(new Tuple<MachineState, IAlarm>(machineState, result.Result.Item2), programName);
        }

        private Tuple<MachineState, string> GetProgramOverrideState(MachineState apiState)
        {
            // Non-enterprise installs, and configurations with no enabled override entry, return
            // apiState unchanged without reading the program name.
            if (!isEnterprise())
                return new Tuple<MachineState, string>(apiState, null);

            bool anyEnabled = false;
            foreach (var programOverrideEntryConfig in this.m_Configuration.ProgramOverride.Entries)
            {
                if (programOverrideEntryConfig.Enabled)
                {
                    anyEnabled = true;
                    break;
                }
            }
            if (!anyEnabled)
                return new Tuple<MachineState, string>(apiState, null);
            // The program name is read here and again by ProcessProgramName later in the same
            // poll.
            var result = m_Device.ProgramName();
            if (result.isFailure)
            {
                // A failed read is logged and leaves apiState unchanged.
                OnLogError(result.FailureMessage);
                return new Tuple<MachineState, string>(apiState, null);
            }
            {
                for (int index = 0; index < this.m_Configuration.ProgramOverride.Entries.Count; index++)
                {
                    // String == is an exact, case-sensitive match, and the first enabled entry
                    // whose Name equals the running program wins. An entry named "P100" with
                    // program "P100" yields (Override, "P100"), while "p100" does not match.
                    if (this.m_Configuration.ProgramOverride.Entries[index].Enabled && result.Result == this.m_Configuration.ProgramOverride.Entries[index].Name)
                        return new Tuple<MachineState, string>(MachineState.Override, result.Result);
                }
                return new Tuple<MachineState, string>(apiState, null);
            }
        }

        /// <summary>
        /// Called from ProtocolPoll's finally on every poll; if Disconnect throws it reports Abort
        /// and returns false.
        /// </summary>
        private bool DoDisconnect()
        {
            try
            {
                m_Device.Disconnect();
            }
            catch (Exception e)
            {
                var message = m_StateMachine.StatusState.ChangeStateTo(MachineState.Abort);
                OnMessageReceived(message); // this is for state tracking
                OnLogTrace(e.Message);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Runs only through m_SeriesInfoPolicy inside ProtocolPoll.
        /// </summary>
        private void ProcessSystemInformation()
        {
            try
            {
                var result = m_Device.GetSystemInformation();
                if (result.isSuccess)
                {
                    // On success each line is written through OnLogError, so the system
                    // information lands in the error log; a failure result goes only to trace.
                    foreach (string s in result.Result.SplitOnNewline())
                        OnLogError(s);
                }
                else
                {
                    OnLogTrace(result.FailureMessage);
                }
            }
            catch (Exception e)
            {
                OnLogError(e.Message);
                OnLogTrace(e.Message);
                return;
            }
        }

        protected override bool ProtocolConnect()
        {
            // Only starts polling; the device connection is opened and closed inside each
            // ProtocolPoll, not here.
            StartPolling();

            return true;
        }

        protected override bool ProtocolDisconnect()
        {
            StopPolling();

            return true;
        }

        /// <summary>
        /// Must succeed before any poll, since it creates m_Configuration and m_Device, which
        /// ProtocolPoll uses without null checks.
        /// </summary>
        protected override bool ProtocolLoadSettings(DeviceConfig machineConfig)
        {
            // load input
            if (machineConfig == null)
                return false;

            // ValidateConfiguration only repeats the null check, so any non-null configuration is
            // accepted.
            if (!ValidateConfiguration(machineConfig))
                return false;

            m_Configuration = new SecureSiemensConfiguration(machineConfig);

            // Sections are passed by ref, so the initialisers may replace those fields of
            // m_Configuration; they run before the tag machines and the device are built.
            m_StateMachine.InitializeStateMachine(ref m_Configuration.MachineStatus, ref m_Configuration.ConnectionStatus);
            m_StateMachine.InitializeProgramName(ref m_Configuration.Counters);
            m_StateMachine.InitializeCounters(ref m_Configuration.Counters);
            m_StateMachine.InitializeSpindleFeedRapid(ref m_Configuration.SpindleFeedRapid);
            m_StateMachine.InitializeProgramOverride(ref m_Configuration.ProgramOverride);
            SetupTagStateMachines(ref m_Configuration.Tags);
            SetupThresholdStateMachines(ref m_Configuration.ThresholdTags);

            // The poll interval comes from the configuration's poll preference.
            PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();

            m_Device = CreateDevice(m_Configuration);
            // Re-arming after the new Device is created makes the next poll load tags into it and
            // configure it, even if an earlier device was already configured.
            m_ConfigurePolicy.Reset(1);

            // Runs after m_Configuration is set because it reads its sections.
            EnterpriseFeatureLogging();

            return true; // LoadSettings OK
        }

        private Device CreateDevice(SecureSiemensConfiguration config)
        {
            // CleanPortAndIP returns the address and port as a pair, which becomes the Device's
            // connection target.
            var result = IPParser.CleanPortAndIP(config.Address, config.Port);
            string ip = result.Item1;
            uint port = result.Item2;
            var de = new Device(ip, port);

            // Forwards the device's error and trace events to this terminal's logs; each settings
            // load builds a new device with its own handlers.
            de.UnderlyingLogError += (sender, e) => { OnLogError(e.Message); };
            de.UnderlyingTraceError += (sender, e) => { OnLogTrace(e.Message); };

            return de;
        }

        private void SetupTagStateMachines(ref TagConfig config)
        {
            // Cleared first so a reload replaces the list rather than appending, which keeps
            // indexes aligned with entries.
            m_TagStateMachines.Clear();
            // Shape State Machine to config
            for (uint i = 0; i < config.Entries.Count; i++)
            {
                TagStateMachine tagS = new TagStateMachine(config[i]);
                // &= can only turn Enabled off. A machine stays enabled only if it was enabled
                // after construction, the entry is enabled and the tag is not the empty string.
                tagS.Enabled &= config[i].Enabled && config[i].Tag != String.Empty; 
                m_TagStateMachines.Add(tagS);
            }
        }

        private void SetupThresholdStateMachines(ref ThresholdTagConfig config)
        {
            m_ThresholdStateMachines.Clear();
            // Shape State Machine to config
            for (uint i = 0; i < config.Entries.Count; i++)
            {
                // Built from each entry's Output and ThresholdDelta, with int.MaxValue as the
                // third argument.
                SpindleFeedStyleStateMachine spindleFeedStateMachine = new SpindleFeedStyleStateMachine(
                    config[i].Output,
                    config[i].ThresholdDelta,
                    int.MaxValue,
                    ScaledValueSupportType.Integer);
                // The scaled-value support given to the constructor is replaced with None straight
                // away.
                spindleFeedStateMachine.ScaledValueSupport = ScaledValueSupportType.None;
                // Same narrowing as for tags: a disabled entry or empty tag switches the machine
                // off.
                spindleFeedStateMachine.Enabled &= config[i].Enabled && config[i].Tag != String.Empty;
                m_ThresholdStateMachines.Add(spindleFeedStateMachine);
            }
        }

        private void EnterpriseFeatureLogging()
        {
            // Enterprise installs honour these features, so nothing is logged.
            if (isEnterprise())
                return;

            // Reports the same items the Load and Process methods ignore without enterprise: every
            // enabled override, every enabled tag with Index 10 or more, and every enabled
            // threshold tag.
            foreach (ProgramOverrideEntryConfig entry in m_Configuration.ProgramOverride.Entries)
            {
                if(entry.Enabled)
                    OnLogError(@"Enterprise feature enabled on non-enterprise install: Program Override: '{0}' - {1}", entry.Index, entry.Name);
            }
            foreach (TagEntryConfig entry in m_Configuration.Tags.Entries)
            {
                if(entry.Index >= 10 && entry.Enabled)
                    OnLogError(@"Enterprise feature enabled on non-enterprise install: Tag: '{0}' - {1}", entry.Index, entry.Tag);
            }
            foreach (ThresholdTagEntryConfig entry in m_Configuration.ThresholdTags.Entries)
            {
                if(entry.Enabled)
                    OnLogError(@"Enterprise feature enabled on non-enterprise install: Threshold Tag: '{0}' - {1}", entry.Index, entry.Tag);
            }
        }

        /// <summary>
        /// Rejects only null; ProtocolLoadSettings has already returned false for null before
        /// calling it.
        /// </summary>
        private static bool ValidateConfiguration(DeviceConfig machineConfig)
        {
            if (machineConfig == null)
                return false;

            return true;
        }
    }
}
