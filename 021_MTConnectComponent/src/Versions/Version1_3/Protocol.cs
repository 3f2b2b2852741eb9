/*
 * Polls an MTConnect agent's current document, over HTTP or from a file, turns it into protocol
 * text for the parent terminal, and tracks error state between polls. SetConfiguration must run
 * first to build m_Config and the StateMachine. Connect then turns the configured address into a
 * URI ending in /current and builds the tag and threshold state machines, after which Poll is
 * called repeatedly. Each Poll downloads and loads the document into a fresh Parser, returns the
 * machine-state and counter lines, and pushes tag and threshold results straight to the terminal
 * through OnProtocolReceived. The shared m_LastResponseWasError flag lets the gated error paths
 * log once per run of failures, and a successful poll clears it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Xml;
using System.Net;

using Predator.Net;

using Predator.Policies;

using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;

namespace MTConnectComponent.Versions.Version1_3
{
    public class Protocol : IProtocolVersion
    {
        #region "private vars"
        /// <summary>
        /// Replaced by RequestAndLoadXML on every document that loads, so all queries made later in
        /// the same poll read that document. It stays null until the first successful load.
        /// </summary>
        Parser m_Parser;
        MTConnectTerminal m_ParentTerminal;

        /// <summary>
        /// Set by Connect. While false, GetCurrentWebContent never attempts a download and returns
        /// null, which fails the poll.
        /// </summary>
        bool m_ValidConnectionInformation;
        Uri m_ValidatedConnectionUri;

        MTConnectMachineConfig m_Config;
        StateMachine m_StateMachine;

        /// <summary>
        /// Index-aligned with m_Config.TagStatus entries: element i is built from entry i, and
        /// DetermineXPathResponse relies on that pairing to pick the machine for a tag.
        /// </summary>
        List<TagStateMachine> m_TagStateMachines = new List<TagStateMachine>();
        List<SpindleFeedStyleStateMachine> m_ThresholdStateMachines = new List<SpindleFeedStyleStateMachine>();

        /// <summary>
        /// Set true by the first failure in a series so the gated log calls stay quiet on later
        /// failures. Only the successful end of Poll sets it back to false, and isResponding
        /// reports its inverse.
        /// </summary>
        bool m_LastResponseWasError;

        /// <summary>
        /// Holds one policy per optional data item. Each Process method hands its "missing" log
        /// call to the matching policy's Apply as a callback instead of logging directly.
        /// </summary>
        ReportingPolicies m_ReportingPolicies = new ReportingPolicies();

        /// <summary>
        /// Stored by SetConfiguration. When false, only the first ten tag entries are evaluated and
        /// the threshold machines are never evaluated.
        /// </summary>
        bool m_EnterpriseFlag;
        #endregion

        #region "Protocol Methods"
        /// <summary>
        /// Builds one TagStateMachine per TagStatus entry, in entry order, appending to
        /// m_TagStateMachines. Disabled entries still get a machine so the indexes stay aligned
        /// with the configuration.
        /// </summary>
        private void SetupStateMachines()
        {
            TagStateMachine smStateMachine;

            for (uint index = 0; index < m_Config.TagStatus.Entries.Count; index++)
            {
                smStateMachine = new TagStateMachine(m_Config.TagStatus[index]);
                smStateMachine.ScaledValueSupport = default(ScaledValueSupportType);

                // The &= keeps any disable the machine already applied and also disables it when
                // the entry is switched off or its Tag is empty. DetermineXPathResponse skips such
                // machines.
                smStateMachine.Enabled &= (m_Config.TagStatus[index].Enabled && m_Config.TagStatus[index].Tag != String.Empty);

                m_TagStateMachines.Add(smStateMachine);
            }
        }

        /// <summary>
        /// Builds one SpindleFeedStyleStateMachine per ThresholdStatus entry, from its Output and
        /// ThresholdDelta. The list is index-aligned with the entries, as
        /// DetermineThresholdResponse requires.
        /// </summary>
        private void SetupThresholdStateMachines()
        {
            SpindleFeedStyleStateMachine smStateMachine;

            // setup using zero as a base for thresholds
            for (uint index = 0; index < m_Config.ThresholdStatus.Entries.Count; index++)
            {
                smStateMachine = new SpindleFeedStyleStateMachine(
                    m_Config.ThresholdStatus[index].Output,
                    m_Config.ThresholdStatus[index].ThresholdDelta,
                    Int32.MaxValue,
                    ScaledValueSupportType.ValueIsDoubleAndBaseIsZeroAllOthersAreIntegers);

                smStateMachine.ScaledValueSupport = default(ScaledValueSupportType);

                // A threshold machine is only evaluated when its entry is enabled and names a
                // non-empty Tag path.
                smStateMachine.Enabled &= (m_Config.ThresholdStatus[index].Enabled && m_Config.ThresholdStatus[index].Tag != String.Empty);

                m_ThresholdStateMachines.Add(smStateMachine);
            }
        }

        /// <summary>
        /// Sends a message to the parent terminal's error log, formatted through
        /// Resources.SubLogFormat with "1.3" and the device name. Without a parent terminal it does
        /// nothing, but when a terminal is set m_Config must already exist, because the device name
        /// is read from it.
        /// </summary>
        private void OnLogError(string message)
        {
            if (m_ParentTerminal == null)
                return;

            string formattedMessage = string.Format(Resources.SubLogFormat,
                "1.3",
                m_Config.GetMachineConfig().DeviceName,
                message);

            m_ParentTerminal.OnLogErrorReceived(formattedMessage);
        }
        #endregion

        #region IProtocolVersion Members
        public bool Connect()
        {
            OnLogError("SubProtocol Connect.");

            if (m_Config.Address == null)
            {
                // Invalid connection information

                m_ValidConnectionInformation = false;
                OnLogError(Resources.InvalidAddressErrorMessage);

                return m_ValidConnectionInformation;
            }

            try
            {
                m_ValidatedConnectionUri = new Uri(m_Config.Address);
                if (!m_ValidatedConnectionUri.IsFile && m_ValidatedConnectionUri.Host.Length == 0) throw new UriFormatException(); // host:port read as a scheme

                if (!m_ValidatedConnectionUri.AbsoluteUri.EndsWith("/current"))
                {
                    m_ValidatedConnectionUri = new Uri(m_ValidatedConnectionUri.AbsoluteUri.TrimEnd('/') + "/current");
                }
            }
            catch (Exception)
            {
                // Assume its probably an address and prepend the http:// address

                try
                {
                    string testAddress = m_Config.Address;

                    if (!m_Config.Address.StartsWith("http://") && !m_Config.Address.StartsWith("https://"))
                        testAddress = "http://" + m_Config.Address;

                    m_ValidatedConnectionUri = new Uri(testAddress);

                    if (!m_ValidatedConnectionUri.AbsoluteUri.EndsWith("/current"))
                    {
                        m_ValidatedConnectionUri = new Uri(m_ValidatedConnectionUri.AbsoluteUri.TrimEnd('/') + "/current");
                    }
                }
                catch (Exception exception)
                {
                    // Invalid connection information

                    m_ValidConnectionInformation = false;

                    string message = "URI Invalid. Invalid Connection.\r\n";
                    message += exception.Message;
                    OnLogError(message);

                    return m_ValidConnectionInformation;
                }
            }

            // Reached only after one of the two parse attempts succeeded. Any earlier failure has
            // already returned false.
            m_ValidConnectionInformation = true;

            m_StateMachine = new StateMachine(m_Config);

            SetupStateMachines();
            SetupThresholdStateMachines();

            return true;
        }

        /// <summary>
        /// The cast throws InvalidCastException for any ITerminal that is not an MTConnectTerminal,
        /// and the field keeps its previous value.
        /// </summary>
        public void SetParentTerminal(ITerminal parentTerminal)
        {
            m_ParentTerminal = (MTConnectTerminal)parentTerminal;
        }

        /// <summary>
        /// Returns the raw document text or null. With invalid connection information it returns
        /// null at once, logging only on the first failure. Otherwise it makes up to three download
        /// attempts (index 1, 2 and 3) and returns the first response string obtained. An attempt
        /// that throws is logged only if no error is already flagged, and then the next attempt
        /// runs.
        /// </summary>
        private string GetCurrentWebContent()
        {
            string message;

            if (m_ValidConnectionInformation == false)
            {
                if (m_LastResponseWasError == false)
                {
                    m_LastResponseWasError = true;

                    message = Resources.InvalidAddressErrorMessage;
                    OnLogError(message);
                }

                return null;
            }

            for (int index = 1;index < 4;index++)
            {
                try
                {
                    string responseString = null;
                    try
                    {
                        // The configured timeout is multiplied by 1000 before being passed to the
                        // client, so a Timeout of 5 becomes 5000. A new client is created and
                        // disposed for each request.
                        using (Predator.Net.WebClient client = new Predator.Net.WebClient((int)m_Config.PollTimers.Timeout * 1000))
                        {
                            responseString = client.DownloadString(m_ValidatedConnectionUri);
                        }
                    }
                    catch (WebException webfx)
                    {
                        // This is the exception message produced when a file URI's path does not
                        // exist, with the URI's LocalPath inserted, for example the path that ends
                        // in /current that Connect appended.
                        string webSubString = "Could not find a part of the path '" + m_ValidatedConnectionUri.LocalPath + "'.";

                        // Double quotes in the message are changed to single quotes before
                        // comparing. Any other WebException is rethrown to the outer catch and
                        // counts as a failed attempt. On a match, the second download uses the
                        // configured address exactly as entered.
                        if (webfx.Message.Replace('"', '\'') != webSubString) throw webfx;

                        using (Predator.Net.WebClient client = new Predator.Net.WebClient((int)m_Config.PollTimers.Timeout * 1000))
                        {
                            responseString = client.DownloadString(m_Config.Address);
                        }
                    }
                    return responseString;
                }
                catch (Exception ex)
                {
                    if (m_LastResponseWasError == false)
                    {
                        m_LastResponseWasError = true;

                        string innerMessage = "";
                        if (ex.InnerException != null)
                            innerMessage = ex.InnerException.Message;

                        message = string.Format(Resources.DownloadPageContentErrorMessage, ex.Message, innerMessage);

                        OnLogError(message);
                    }
                }
            }

            if (m_LastResponseWasError == false)
            {
                m_LastResponseWasError = true;

                message = Resources.FailedToConnectThreeTimesErrorMessage;
                OnLogError(message);
            }

            return null;
        }

        /// <summary>
        /// Reports true after a successful poll and false from the first flagged failure until the
        /// next successful poll.
        /// </summary>
        bool IProtocolVersion.isResponding()
        {
            return m_LastResponseWasError == false;
        }

        /// <summary>
        /// Takes one fetch per call. A failed fetch returns the state machine's PollFailure text.
        /// Otherwise the configured path drives the state and counter text returned here, and the
        /// per-tag and threshold results go to the terminal separately. Any exception while
        /// deriving those falls back to the same PollFailure response.
        /// </summary>
        string IProtocolVersion.Poll()
        {
            string protocolReceived = string.Empty;

            // Replaces m_Parser when the document loads. Only a PollFailure result stops the poll
            // here; any other result goes on to the state evaluation below.
            MachineState responseState = RequestAndLoadXML();

            if (responseState == MachineState.PollFailure)
            {
                // response is not valid, forget the rest of the response

                return m_StateMachine.ChangeState(MachineState.PollFailure, null); // if there was an error, we just want to send an error response
            }

            try
            {
                // The configured path is trimmed, so a whitespace-only Path behaves as the empty
                // path and the document root is searched.
                protocolReceived = DetermineResponseState(m_Config.Path.Trim());

                // Runs after the state text is built. Its output does not join protocolReceived
                // but is sent through m_ParentTerminal as each tag is evaluated.
                DetermineResponseStates();
            }
            catch (Exception ex)
            {
                if (m_LastResponseWasError == false)
                {
                    m_LastResponseWasError = true;

                    string postMessage = "Error determining response State.\r\n";
                    postMessage += ex.Message;
                    if (ex.InnerException != null)
                        postMessage += ex.InnerException.Message;
                    OnLogError(postMessage);
                }

                return m_StateMachine.ChangeState(MachineState.PollFailure, null); // if there was an error, we just want to send an error response
            }

            // Only reached when fetch, parse and evaluation all succeeded, so the next failure
            // will be logged again.
            m_LastResponseWasError = false;

            return protocolReceived;
        }

        /// <summary>
        /// Evaluates tag machines in configuration order, then threshold machines. Without the
        /// enterprise flag, a config with 15 tag entries evaluates indexes 0 through 9 and no
        /// thresholds.
        /// </summary>
        private void DetermineResponseStates()
        {
            for (int index = 0; index < m_Config.TagStatus.Entries.Count; index++)
            {
                if (index >= 10 && m_EnterpriseFlag == false)
                    break;

                DetermineXPathResponse(index);
            }

            if (m_EnterpriseFlag)
            {
                for (int index = 0; index < m_Config.ThresholdStatus.Entries.Count; index++)
                {
                    DetermineThresholdResponse(index);
                }
            }
        }

        /// <summary>
        /// Skips disabled machines. Errors for one threshold are caught and logged with its path
        /// and 1-based position, so one bad XPath does not stop the remaining thresholds. This
        /// logging bypasses OnLogError and the m_LastResponseWasError gate, so it repeats on every
        /// poll.
        /// </summary>
        private void DetermineThresholdResponse(int index)
        {
            string path = m_Config.ThresholdStatus[(uint)index].Tag;

            if (m_ThresholdStateMachines[index].Enabled == false)
                return;

            try
            {
                ProcessThresholdSelectionOfOneOrMoreNodes(path, index);
            }
            catch (Exception ex)
            {
                string innerException = string.Empty;
                if (ex.InnerException != null)
                    innerException += ex.InnerException.Message;

                string message = "Error requesting threshold path #{0} {1}, {2}, {3}";
                message = string.Format(message, path, (index + 1), ex.Message, innerException);

                m_ParentTerminal.OnLogErrorReceived(message);
            }
        }

        /// <summary>
        /// Like DetermineThresholdResponse but for tag machines. The error message also carries the
        /// machine's StartTemplate, ValueToMatch and EmptyOutputTemplate, plus the 1-based entry
        /// number.
        /// </summary>
        private void DetermineXPathResponse(int index)
        {
            string path = m_Config.TagStatus[(uint)index].Tag;

            if (m_TagStateMachines[index].Enabled == false)
                return;

            try
            {
                ProcessSelectionOfOneOrMoreNodes(path, index);
            }
            catch (Exception ex)
            {
                string innerException = string.Empty;
                if (ex.InnerException != null)
                    innerException += ex.InnerException.Message;

                string message = Resources.NodeProcessingErrorMessage;
                message = string.Format(message,
                    path,
                    m_TagStateMachines[index].StartTemplate,
                    m_TagStateMachines[index].ValueToMatch,
                    m_TagStateMachines[index].EmptyOutputTemplate,
                    (index + 1),
                    ex.Message,
                    innerException);

                m_ParentTerminal.OnLogErrorReceived(message);
            }
        }

        /// <summary>
        /// Tests the parser's execution checks in a fixed order and returns the first match, so a
        /// document matching more than one check resolves to the earliest, with Ready ahead of
        /// Active. When none match, the raw Execution text is logged on every call and Invalid is
        /// returned.
        /// </summary>
        public ExecutionModeEnum GetExecutionMode(string path = "")
        {
            if (m_Parser.IsReady(path))
                return ExecutionModeEnum.Ready;
            if (m_Parser.IsActive(path))
                return ExecutionModeEnum.Active;
            if (m_Parser.IsInterrupted(path))
                return ExecutionModeEnum.Interrupted;
            if (m_Parser.IsStopped(path))
                return ExecutionModeEnum.Stopped;
            if (m_Parser.IsFeedHold(path))
                return ExecutionModeEnum.FeedHold;
            if (m_Parser.IsPrgStopped(path))
                return ExecutionModeEnum.PrgStopped;
            if (m_Parser.IsPrgCompleted(path))
                return ExecutionModeEnum.PrgCompleted;
            if (m_Parser.IsPrgOptionalStop(path))
                return ExecutionModeEnum.PrgOptionalStop;

            string rawExecution = m_Parser.GetTagText("Execution", path);

            OnLogError(String.Format(Resources.ExecutionModeFallThroughErrorMessage, rawExecution));

            return ExecutionModeEnum.Invalid;
        }

        /// <summary>
        /// Same first-match scheme for the controller mode, checked in the order Auto, Manual, MDI,
        /// SemiAuto, Edit and SingleBlock. An unrecognised value is logged with its raw text and
        /// yields Invalid.
        /// </summary>
        private ControllerModeEnum GetControllerMode(string path = "")
        {
            if (m_Parser.IsAutomatic(path))
                return ControllerModeEnum.Auto;
            if (m_Parser.IsManual(path))
                return ControllerModeEnum.Manual;
            if (m_Parser.IsMDI(path))
                return ControllerModeEnum.MDI;
            if (m_Parser.IsSemiAutomatic(path))
                return ControllerModeEnum.SemiAuto;
            if (m_Parser.IsEdit(path))
                return ControllerModeEnum.Edit;
            if (m_Parser.IsSingleBlock(path))
                return ControllerModeEnum.SingleBlock;

            string rawMode = m_Parser.GetControllerModeTagText(path);

            OnLogError(String.Format(Resources.ControllerModeFallThroughErrorMessage, rawMode));

            return ControllerModeEnum.Invalid;
        }

        /// <summary>
        /// A null XPath result means nothing is reported for that tag this poll, and the machine's
        /// state is left untouched. Otherwise the result drives machine index and its output goes
        /// straight to the terminal.
        /// </summary>
        public void ProcessSelectionOfOneOrMoreNodes(string xpath,int index)
        {
            string rawXmlResult = m_Parser.XPathEvaluate(xpath);

            if (rawXmlResult == null) return;

            string protocolReceived = m_TagStateMachines[index].ChangeStateTo(rawXmlResult);

            m_ParentTerminal.OnProtocolReceived(protocolReceived);
        }

        public void ProcessThresholdSelectionOfOneOrMoreNodes(string xpath,int index)
        {
            string rawXmlResult = m_Parser.XPathEvaluate(xpath);

            if (rawXmlResult == null) return;

            double tempForDoubleParse = 0.0;
            // Parsed with the invariant culture, allowing exponents and thousands separators, so
            // "1,234.5" yields 1234.5. Text that does not parse, such as "UNAVAILABLE", silently
            // skips this threshold for the poll.
            if (double.TryParse(rawXmlResult, System.Globalization.NumberStyles.Float | System.Globalization.NumberStyles.AllowThousands, System.Globalization.CultureInfo.InvariantCulture, out tempForDoubleParse) == false) return;

            string protocolReceived = m_ThresholdStateMachines[index].ChangeStateTo(tempForDoubleParse);

            m_ParentTerminal.OnProtocolReceived(protocolReceived);
        }

        /// <summary>
        /// Resolves the overriding conditions in priority order: document error, then reported
        /// unavailable, then emergency stop, then alarm. Each test after the error check applies
        /// only when its data item is present. Emergency stop is queried without the path, so it is
        /// read from the whole document. Poll means none applies.
        /// </summary>
        private MachineState GetPartialState(string path)
        {
            if (m_Parser.IsError(path))
                return MachineState.PollFailure;

            if (m_Parser.IsAvailableValid(path) && m_Parser.IsAvailable(path) == false)
                return MachineState.DeviceDisconnected;

            if (m_Parser.IsEmergencyStopValid() && m_Parser.IsEmergencyStop())
                return MachineState.EmergencyStop;

            if (m_Parser.IsAlarmValid(path) && m_Parser.IsAlarm(path))
                return MachineState.Alarm;

            return MachineState.Poll;
        }

        /// <summary>
        /// Returns the state text and whether a usable state was found. Overriding conditions from
        /// GetPartialState return at once. Otherwise the controller mode is resolved, defaulting to
        /// Auto when missing and ControllerModeMissingEnabled is set, and then combined with the
        /// execution mode, spindle directions or a detected pause. A false flag makes
        /// DetermineResponseState retry at the root or report a disconnect.
        /// </summary>
        private Tuple<string, bool> ProcessState(string path)
        {
            MachineState response = GetPartialState(path);
            if (response == MachineState.PollFailure)
            {
                OnLogError(Resources.ErrorReponseErrorMessage);
                return new Tuple<string,bool>(m_StateMachine.ChangeState(response), true);
            }

            if (response == MachineState.DeviceDisconnected || response == MachineState.EmergencyStop)
                return new Tuple<string,bool>(m_StateMachine.ChangeState(response), true);

            if (response == MachineState.Alarm)
            {
                string alarmCode = m_Parser.GetAlarmCode(path);

                Int32 alarmCodeInt = 0;
                // A missing or non-numeric alarm code leaves the number at 0 instead of failing
                // the alarm report.
                Int32.TryParse(alarmCode, out alarmCodeInt);

                string message = m_Parser.GetAlarmMessage(path);

                string type = m_Parser.GetAlarmType(path);

                AlarmMessage alarm = new AlarmMessage();
                alarm.Message = message;
                alarm.Number = alarmCodeInt;
                alarm.Type = type;

                return new Tuple<string, bool>(m_StateMachine.ChangeState(MachineState.Alarm, alarm), true);
            }

            ControllerModeEnum controllerMode = ControllerModeEnum.Auto;
            if (m_Parser.IsControllerModeValid(path))
            {
                controllerMode = GetControllerMode(path);
            }
            else if (m_Config.ControllerModeMissingEnabled == true)
            {
                controllerMode = ControllerModeEnum.Auto;
            }
            else
            {
                // Without a controller mode and without the missing-mode default, this path yields
                // no state. The failure flag lets DetermineResponseState fall back to the empty
                // path.
                m_ReportingPolicies.ControllerModeMissing.Apply(() =>
                    {
                        OnLogError(Resources.ControllerModeMissingDisableNotSet);
                    });

                return new Tuple<string, bool>(string.Empty, false);
            }

            // Single-spindle style returns from inside this branch. Every other style builds a
            // direction list and returns at its end, so only a missing Execution reaches the code
            // below.
            if (m_Parser.IsExecutionValid(path))
            {
                ExecutionModeEnum executionMode = GetExecutionMode(path);

                // toggling sequence
                if (m_Config.SpindleHandlingStyleAsEnum == SpindleHandlingStyleEnum.Spindle_1)
                {
                    if (m_Config.MachineStatus.EnablePaused)
                    {
                        if (String.IsNullOrWhiteSpace(m_Config.MachineStatus.StartPaused) == false || String.IsNullOrWhiteSpace(m_Config.MachineStatus.EndPaused) == false)
                        {
                            // user must request pause detection
                            if (executionMode == ExecutionModeEnum.Active) // selectively compare active only, 
                            {
                                // Pause detection runs only when the machine reports Active in
                                // Auto, Manual or SemiAuto mode. Every other combination falls
                                // through to the ordinary execution and controller state.
                                if (controllerMode == ControllerModeEnum.Auto || // against selective controller modes ( control compare auto, manual, semiauto) 
                                    controllerMode == ControllerModeEnum.Manual ||
                                    controllerMode == ControllerModeEnum.SemiAuto)
                                {
                                    if (m_Parser.IsLineValid(path))
                                    {
                                        // at this point we have an active machine in a controlled mode the user has requested to be evaluated for pause

                                        string Line1 = m_Parser.GetLineNumber(path);

                                        // Sleep for half the poll interval before rechecking the line number
                                        Thread.Sleep((int)(m_Config.PollTimers.GetPollPreferenceInMilliseconds() / 2));

                                        // Blocks the polling thread for half the poll preference,
                                        // so a 2000 ms preference waits 1000 ms. The whole
                                        // document is then fetched again, which replaces m_Parser,
                                        // so the counters gathered later in this poll come from
                                        // the second document.
                                        MachineState responseState = RequestAndLoadXML();

                                        if (responseState == MachineState.PollFailure)
                                        {
                                            // response is not valid, forget the rest of the response
                                            return new Tuple<string, bool>(m_StateMachine.ChangeState(MachineState.PollFailure), true); // if there was an error, we just want to send an error response
                                        }

                                        // IS Line a valid response. (we cannot act if the result wasn't what we expected).
                                        if (m_Parser.IsLineValid(path) == false) // if line is not valid, just send the state--no different pausing ever will absolutely exist.
                                        {
                                            return new Tuple<string, bool>(m_StateMachine.ChangeState(executionMode, controllerMode), true);
                                        }

                                        string Line2 = m_Parser.GetLineNumber(path);

                                        // An unchanged line number across the wait, for example
                                        // "N120" both times, is read as a program pause even
                                        // though execution reports Active.
                                        if (Line1 == Line2)
                                        {
                                            return new Tuple<string, bool>(m_StateMachine.ChangeState(MachineState.Program_Pause), true);
                                        }
                                    }
                                }
                            }
                        }
                    }

                    // Single-spindle result when no pause was detected or pause detection was not
                    // configured.
                    return new Tuple<string, bool>(m_StateMachine.ChangeState(executionMode, controllerMode), true);
                }

                // else use A-B Style Toggling

                List<DirectionEnum?> spindleDirections = new List<DirectionEnum?>();

                // spindle A always first.
                spindleDirections.Add(m_Parser.GetDirection(m_Config.Grid1_3Config[0].SpindleName));

                // Directions are added in grid order, and the list's length tells the state
                // machine how many spindles there are. Spindles_2 gives two entries, Spindles_3
                // three, Spindles_4 four and Spindles_5 five, so Grid1_3Config must have at least
                // that many rows.
                if (m_Config.SpindleHandlingStyleAsEnum != SpindleHandlingStyleEnum.Spindle_1)
                    spindleDirections.Add(m_Parser.GetDirection(m_Config.Grid1_3Config[1].SpindleName));

                if (m_Config.SpindleHandlingStyleAsEnum == SpindleHandlingStyleEnum.Spindles_3 ||
                    m_Config.SpindleHandlingStyleAsEnum == SpindleHandlingStyleEnum.Spindles_4 ||
                    m_Config.SpindleHandlingStyleAsEnum == SpindleHandlingStyleEnum.Spindles_5)
                {
                    spindleDirections.Add(m_Parser.GetDirection(m_Config.Grid1_3Config[2].SpindleName));
                }

                if (m_Config.SpindleHandlingStyleAsEnum == SpindleHandlingStyleEnum.Spindles_4 ||
                    m_Config.SpindleHandlingStyleAsEnum == SpindleHandlingStyleEnum.Spindles_5)
                {
                    spindleDirections.Add(m_Parser.GetDirection(m_Config.Grid1_3Config[3].SpindleName));
                }

                if (m_Config.SpindleHandlingStyleAsEnum == SpindleHandlingStyleEnum.Spindles_5)
                {
                    spindleDirections.Add(m_Parser.GetDirection(m_Config.Grid1_3Config[4].SpindleName));
                }

                return new Tuple<string, bool>(m_StateMachine.ChangeState(executionMode, controllerMode, spindleDirections), true);
            }

            // Missing Execution at the root path is reported through its policy. A missing
            // Execution under a configured path is not logged, because the caller retries at the
            // root.
            if (path == string.Empty)
            {
                m_ReportingPolicies.ExecutionModeMissing.Apply(() =>
                    {
                        OnLogError(Resources.ExecutionMissing);
                    });

                return new Tuple<string, bool>(string.Empty, false);
            }
            
            return new Tuple<string, bool>(string.Empty, false);
        }

        /// <summary>
        /// Every counter method below follows one pattern. A disabled feature or an empty state
        /// machine result gives an empty string. A missing data item goes through its reporting
        /// policy and also gives an empty string. Otherwise the state machine's text is returned
        /// with "\r\n" appended, so the pieces join line by line in DetermineResponseState.
        /// </summary>
        private string ProcessEndOfPrimaryBar(string path)
        {
            if (m_Config.Counters.EnableEndOfPrimaryBar == false)
                return string.Empty;

            if (m_Parser.IsEndOfPrimaryBarValid(path) == false)
            {
                m_ReportingPolicies.EndOfPrimaryBarMissing.Apply(() =>
                    {
                        OnLogError(Resources.EndOfPrimaryBarMissing);
                    });

                return string.Empty;
            }

            // The state machine returns blank text when it has nothing to emit for this value, and
            // then nothing is appended.
            string protocolReceived = m_StateMachine.ChangeEndOfPrimaryBar(m_Parser.GetEndOfPrimaryBar(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        private string ProcessEndOfAuxiliaryBar(string path)
        {
            if (m_Config.Counters.EnableEndOfAuxiliaryBar == false)
                return string.Empty;

            if (m_Parser.IsEndOfAuxiliaryBarValid(path) == false)
            {
                m_ReportingPolicies.EndOfAuxiliaryBarMissing.Apply(() =>
                    {
                        OnLogError(Resources.EndOfAuxiliaryBarMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangeEndOfAuxiliaryBar(m_Parser.GetEndOfAuxiliaryBar(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        private string ProcessPartID(string path)
        {
            if (m_Config.Counters.EnablePartID == false)
                return string.Empty;

            if (m_Parser.IsPartIDValid(path) == false)
            {
                m_ReportingPolicies.PartIDMissing.Apply(() =>
                    {
                        OnLogError(Resources.PartIDMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangePartID(m_Parser.GetPartID(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        private string ProcessPartCount(string path)
        {
            if (m_Config.Counters.EnablePartCount == false)
                return string.Empty;

            if (m_Parser.IsPartCountValid(path) == false)
            {
                m_ReportingPolicies.PartCountMissing.Apply(() =>
                    {
                        OnLogError(Resources.PartCountMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangePartCount(m_Parser.GetPartCount(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        private string ProcessFunctionalMode(string path)
        {
            if (m_Config.Counters.EnableFunctionalMode == false)
                return string.Empty;

            if (m_Parser.IsFunctionalModeValid(path) == false)
            {
                m_ReportingPolicies.FunctionalModeMissing.Apply(() =>
                    {
                        OnLogError(Resources.FunctionalModeMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangeFunctionalMode(m_Parser.GetFunctionalMode(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        private string ProcessOperatorID(string path)
        {
            if (m_Config.Counters.EnableOperatorID == false)
                return string.Empty;

            if (m_Parser.IsOperatorIDValid(path) == false)
            {
                m_ReportingPolicies.OperatorIDMissing.Apply(() =>
                    {
                        OnLogError(Resources.OperatorIDMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangeOperatorID(m_Parser.GetOperatorID(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        private string ProcessPalletID(string path)
        {
            if (m_Config.Counters.EnablePalletID == false)
                return string.Empty;

            if (m_Parser.IsPalletIDValid(path) == false)
            {
                m_ReportingPolicies.PalletIDMissing.Apply(() =>
                    {
                        OnLogError(Resources.PalletIDMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangePalletID(m_Parser.GetPalletID(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        private string ProcessSpindleSpeed(string path)
        {
            if (m_Config.SpindleFeedRapidStatus.SpindleEnable == false)
                return string.Empty;

            if (m_Parser.IsSpindleSpeedValid(path) == false)
            {
                m_ReportingPolicies.SpindleSpeedMissing.Apply(() =>
                    {
                        OnLogError(Resources.SpindleSpeedMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangeSpindleSpeed(m_Parser.GetSpindleSpeed(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        /// <summary>
        /// Here the missing-item branch only hands the log call to its policy. ChangeFeedrate is
        /// still called with whatever GetFeedrate returns for the path.
        /// </summary>
        private string ProcessFeedRate(string path)
        {
            if (m_Config.SpindleFeedRapidStatus.FeedRateEnable == false)
                return string.Empty;

            if (m_Parser.IsFeedrateValid(path) == false)
            {
                m_ReportingPolicies.FeedRateMissing.Apply(() =>
                    {
                        OnLogError(Resources.FeedRateMissing);
                    });
            }

            string protocolReceived = m_StateMachine.ChangeFeedrate(m_Parser.GetFeedrate(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        /// <summary>
        /// As with the feed rate, a missing rapid override is reported through its policy and
        /// ChangeRapidOverride is still called.
        /// </summary>
        private string ProcessRapidOverride(string path)
        {
            if (m_Config.SpindleFeedRapidStatus.RapidOverrideEnable == false)
                return string.Empty;

            if (m_Parser.IsRapidOverrideValid(path) == false)
            {
                m_ReportingPolicies.RapidOverrideMissing.Apply(() =>
                    {
                        OnLogError(Resources.RapidOverrideMissing);
                    });
            }

            string protocolReceived = m_StateMachine.ChangeRapidOverride(m_Parser.GetRapidOverride(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        private string ProcessFeedRateOverride(string path)
        {
            if (m_Config.SpindleFeedRapidStatus.FeedRateOverrideEnable == false)
                return string.Empty;

            if (m_Parser.IsFeedrateOverrideValid(path) == false)
            {
                m_ReportingPolicies.FeedRateOverrideMissing.Apply(() =>
                    {
                        OnLogError(Resources.FeedRateOverrideMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangeFeedrateOverride(m_Parser.GetFeedrateOverride(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        private string ProcessSpindleOverride(string path)
        {
            if (m_Config.SpindleFeedRapidStatus.SpindleOverrideEnable == false)
                return string.Empty;

            if (m_Parser.IsSpindleOverrideValid(path) == false)
            {
                m_ReportingPolicies.SpindleOverrideMissing.Apply(() =>
                    {
                        OnLogError(Resources.SpindleOverrideMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangeSpindleOverride(m_Parser.GetSpindleOverride(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        private string ProcessSpindleLoad(string path)
        {
            if (m_Config.SpindleFeedRapidStatus.SpindleLoadEnable == false)
                return string.Empty;

            if (m_Parser.IsSpindleLoadValid(path) == false)
            {
                m_ReportingPolicies.SpindleLoadMissing.Apply(() =>
                    {
                        OnLogError(Resources.SpindleLoadMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangeSpindleLoad(m_Parser.GetSpindleLoad(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        private string ProcessToolNumber(string path)
        {
            if (m_Config.Counters.EnableToolNumber == false)
                return string.Empty;

            if (m_Parser.IsToolNumberValid(path) == false)
            {
                m_ReportingPolicies.ToolNumberMissing.Apply(() =>
                    {
                        OnLogError(Resources.ToolNumberMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangeTool(m_Parser.GetToolNumber(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";

        }

        private string ProcessPowerState(string path)
        {
            if (m_Config.Counters.EnablePowerState == false)
                return string.Empty;

            if (m_Parser.IsPowerStateValid(path) == false)
            {
                m_ReportingPolicies.PowerStateMissing.Apply(() =>
                    {
                        OnLogError(Resources.PowerStateMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangePowerState(m_Parser.GetPowerState(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        private string ProcessProgramNumber(string path)
        {
            if (m_Config.Counters.EnableProgramNumber == false)
                return string.Empty;

            if (m_Parser.IsProgramNumberValid(path) == false)
            {
                m_ReportingPolicies.ProgramNumberMissing.Apply(() =>
                    {
                        OnLogError(Resources.ProgramNumberMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangeProgram(m_Parser.GetProgramNumber(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }


        private string ProcessLineNumber(string path)
        {
            if (m_Config.Counters.EnableLineNumber == false)
                return string.Empty;

            if (m_Parser.IsLineValid(path) == false)
            {
                m_ReportingPolicies.LineNumberMissing.Apply(() =>
                    {
                        OnLogError(Resources.LineMissing);
                    });

                return string.Empty;
            }

            string protocolReceived = m_StateMachine.ChangeLineNumber(m_Parser.GetLineNumber(path));
            if (String.IsNullOrWhiteSpace(protocolReceived))
                return string.Empty;

            return protocolReceived + "\r\n";
        }

        /// <summary>
        /// Builds one poll's text: the state from ProcessState followed by the enabled counters in
        /// a fixed order. If a non-empty path yields no state, the whole evaluation restarts once
        /// with the empty path, and the empty path never recurses. If the root also yields no
        /// state, DeviceDisconnected text is appended after the counters.
        /// </summary>
        private string DetermineResponseState(string path = "")
        {
            string protocolReceived = "";

            bool controllerModeSuccess = false;

            // Item1 is the state text and Item2 says whether a controller and execution state was
            // found. A false result can still carry empty text.
            Tuple<string, bool> returnedControllerSet = ProcessState(path);
            controllerModeSuccess = returnedControllerSet.Item2;
            protocolReceived = returnedControllerSet.Item1;

            // We did not find control mode at execution path
            if (controllerModeSuccess == false && path != string.Empty)
            {
                // We check the FallBack path location (no path selected)
                return DetermineResponseState(string.Empty);
            }

            // The counter lines are read with the same path that produced the state, so after a
            // fallback they come from the document root.
            protocolReceived += ProcessPartID(path);

            protocolReceived += ProcessPartCount(path);

            protocolReceived += ProcessLineNumber(path);

            protocolReceived += ProcessProgramNumber(path);

            protocolReceived += ProcessToolNumber(path);

            protocolReceived += ProcessSpindleLoad(path);

            protocolReceived += ProcessSpindleOverride(path);

            protocolReceived += ProcessFeedRateOverride(path);

            protocolReceived += ProcessRapidOverride(path);

            protocolReceived += ProcessFeedRate(path);

            protocolReceived += ProcessSpindleSpeed(path);

            protocolReceived += ProcessPalletID(path);

            protocolReceived += ProcessOperatorID(path);

            protocolReceived += ProcessPowerState(path);

            protocolReceived += ProcessEndOfPrimaryBar(path);

            protocolReceived += ProcessEndOfAuxiliaryBar(path);

            protocolReceived += ProcessFunctionalMode(path);

            // When a configured path resolved a controller mode, its result stands. When it did
            // not, the whole evaluation was redone with an empty path above.
            if (path != string.Empty && m_Config.Path.Trim() != string.Empty) // we are using a path and have requested a predefined path
            {
                // We use the result of controller mode found and stop evaluating program response
                if (controllerModeSuccess == true)
                {
                    return protocolReceived;
                }
            }



            if (controllerModeSuccess == true)
            {
                return protocolReceived;
            }

            // Reached only for the empty path when no state resolved. The counters gathered above
            // are still returned, followed by the disconnected state.
            protocolReceived += m_StateMachine.ChangeState(MachineState.DeviceDisconnected);

            return protocolReceived;
        }

        /// <summary>
        /// Downloads and loads the document. A successful load returns Poll and replaces m_Parser.
        /// Null or empty content, malformed XML, or a parser that flags the document as invalid
        /// returns PollFailure. An exception escaping GetCurrentWebContent resets every enabled tag
        /// and threshold machine and returns Disconnected.
        /// </summary>
        private MachineState RequestAndLoadXML()
        {
            string message;

            string webPageContent = string.Empty;
            XmlDocument xmlDoc = new XmlDocument();
            // With no resolver, LoadXml does not fetch external resources the document refers to,
            // such as an external DTD.
            xmlDoc.XmlResolver = null;

            try
            {
                webPageContent = GetCurrentWebContent();
            }
            catch (Exception exception)
            {
                if (m_LastResponseWasError == false)
                {
                    m_LastResponseWasError = true;

                    message = "GetCurrentWebContent Error. \r\n";
                    message += exception.Message;
                    OnLogError(message);
                }

                foreach (TagStateMachine sm in m_TagStateMachines)
                {
                    if (sm.Enabled == true)
                        sm.Reset();
                }
                foreach (SpindleFeedStyleStateMachine tm in m_ThresholdStateMachines)
                {
                    if (tm.Enabled == true)
                        tm.Reset();
                }

                return MachineState.Disconnected;
            }

            // GetCurrentWebContent returns null both for invalid connection information and after
            // three failed downloads, and both end the poll here.
            if (webPageContent == null)
            {
                if (m_LastResponseWasError == false)
                {
                    m_LastResponseWasError = true;

                    message = "Webcontent was null. \r\n";
                    OnLogError(message);
                }

                return MachineState.PollFailure;
            }

            if (webPageContent == string.Empty)
            {
                if (m_LastResponseWasError == false)
                {
                    m_LastResponseWasError = true;

                    message = "Webcontent was empty. \r\n";
                    OnLogError(message);
                }

                return MachineState.PollFailure;
            }

            try
            {
                // Trimmed because leading whitespace before an XML declaration makes LoadXml
                // throw.
                xmlDoc.LoadXml(webPageContent.Trim());
            }
            catch (XmlException xmlException)
            {
                if (m_LastResponseWasError == false)
                {
                    m_LastResponseWasError = true;

                    message = "Error Loading webcontent into XML parser.\r\n";
                    message += xmlException.Message;
                    if (xmlException.InnerException != null)
                        message += xmlException.InnerException.Message;
                    OnLogError(message);
                }

                return MachineState.PollFailure;
            }

            // Parse the results with the XPath2 pakage from ATASoftware
            m_Parser = new Parser(xmlDoc);

            // A document can load as XML yet still be flagged invalid by the Parser, which also
            // fails the poll.
            if (m_Parser.IsInvalidDoc)
            {
                if (m_LastResponseWasError == false)
                {
                    m_LastResponseWasError = true;

                    message = "XML parsing resulted in null document.\r\n";
                    OnLogError(message);
                }

                return MachineState.PollFailure;
            }

            return MachineState.Poll;
        }



        /// <summary>
        /// Must be called before Connect and Poll, which both read m_Config. A null config is
        /// logged and rejected, and the earlier configuration stays. Otherwise the enterprise flag
        /// is stored and the config and StateMachine are rebuilt, but the tag and threshold
        /// machines are only built by Connect.
        /// </summary>
        bool IProtocolVersion.SetConfiguration(DeviceConfig config, bool enterpriseFlag)
        {
            if (config == null)
            {
                OnLogError(Resources.ConfigurationInvalidErrorMessage);
                return false;
            }

            m_EnterpriseFlag = enterpriseFlag;

            m_Config = new MTConnectMachineConfig(config);
            m_StateMachine = new StateMachine(m_Config);

            return true;
        }
        #endregion
    }
}
