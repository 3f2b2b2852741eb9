/*
 * Reads machine status from an MTConnect agent by downloading its "/current" XML and turning it
 * into state and value messages. A caller is expected to run SetConfiguration first, then Connect
 * to validate the address and build the per-tag and threshold state machines, then Poll
 * repeatedly. Each Poll downloads and parses a fresh document into m_Parser. It then returns the
 * combined state and counter messages produced by StateMachine, and pushes each tag and threshold
 * result to the parent terminal through OnProtocolReceived. m_LastResponseWasError is shared by
 * every failure path: only the first error in a run of failures is logged, and isResponding
 * reports its negation.
 */
using System;
using System.Collections.Generic;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;

namespace MTConnectComponent.Versions.Version1_2
{
    public class Protocol : IProtocolVersion
    {
        /// <summary>
        /// One TagStateMachine per TagStatus entry, in entry order. DetermineXPathResponse reads
        /// entry i and list item i with the same index, so the two must stay aligned.
        /// </summary>
        private readonly List<TagStateMachine> m_TagStateMachines = new List<TagStateMachine>();
        /// <summary>
        /// One machine per ThresholdStatus entry, in entry order, indexed like
        /// m_Config.ThresholdStatus by DetermineThresholdResponse.
        /// </summary>
        private readonly List<SpindleFeedStyleStateMachine> m_ThresholdStateMachines = new List<SpindleFeedStyleStateMachine>();
        /// <summary>
        /// Replaced by every successful download in RequestAndLoadXML, including the second fetch
        /// made during pause detection. All later reads in the same poll therefore see the newest
        /// document.
        /// </summary>
        private Parser m_Parser;
        private readonly ReportingPolicies m_ReportingPolicies = new ReportingPolicies();
        private MTConnectTerminal m_ParentTerminal;
        /// <summary>
        /// Set only by Connect. When false, GetCurrentWebContent returns null without any network
        /// access.
        /// </summary>
        private bool m_ValidConnectionInformation;
        /// <summary>
        /// The agent address after normalisation, always ending in "/current" once Connect
        /// succeeds.
        /// </summary>
        private Uri m_ValidatedConnectionUri;

        private MTConnectMachineConfig m_Config;

        private StateMachine m_StateMachine;
        /// <summary>
        /// True from the first failure until a poll completes without error. While true, further
        /// failures are not logged again, and isResponding returns false.
        /// </summary>
        private bool m_LastResponseWasError;
        /// <summary>
        /// Set by SetConfiguration. Without it, only the first ten tag entries are evaluated and
        /// threshold entries are skipped entirely.
        /// </summary>
        private bool m_EnterpriseFlag;

        private void SetupStateMachines()
        {
            // Builds a machine for every entry, disabled ones included, so list positions match
            // config positions.
            for(uint i =0; i < m_Config.TagStatus.Entries.Count; ++i)
            {
                // The object initializer runs after the constructor, so ScaledValueSupport ends up
                // as NoSupport.
                var temp = new TagStateMachine(m_Config.TagStatus[i])
                {
                    ScaledValueSupport = ScaledValueSupportType.NoSupport
                };
                // The &= can only turn a machine off. It stays enabled only if its own default was
                // enabled, the entry is enabled, and the entry has a non-empty tag.
                temp.Enabled &= m_Config.TagStatus[i].Enabled && m_Config.TagStatus[i].Tag != String.Empty;
                m_TagStateMachines.Add(temp);
            }
        }

        private void SetupThresholdStateMachines()
        {
            for (uint i = 0; i < m_Config.ThresholdStatus.Entries.Count; ++i)
            {
                // The constructor receives ScaledOnly, but the initializer below runs afterwards
                // and overwrites ScaledValueSupport with NoSupport.
                var temp = new SpindleFeedStyleStateMachine(m_Config.ThresholdStatus[i].Output, m_Config.ThresholdStatus[i].ThresholdDelta, int.MaxValue, ScaledValueSupportType.ScaledOnly)
                {
                    ScaledValueSupport = ScaledValueSupportType.NoSupport
                };
                // An entry with an empty tag or disabled in config becomes a disabled machine.
                // DetermineThresholdResponse then skips it.
                temp.Enabled &= m_Config.ThresholdStatus[i].Enabled && m_Config.ThresholdStatus[i].Tag != String.Empty;
                m_ThresholdStateMachines.Add(temp);
            }
        }

        /// <summary>
        /// Routes a message to the parent terminal, formatted with the "1.2" version label and the
        /// device name. With no parent set, the message is dropped.
        /// </summary>
        private void OnLogError(string message)
        {
            if(m_ParentTerminal == null)
            {
                return;
            }
            var error = String.Format(Resources.SubLogFormat, "1.2", m_Config.GetMachineConfig().DeviceName, message);
            m_ParentTerminal.OnLogErrorReceived(error);
        }
        /// <summary>
        /// Needs m_Config from SetConfiguration. Returns false and leaves
        /// m_ValidConnectionInformation false for a null or unusable address. On success it also
        /// rebuilds the StateMachine and appends the tag and threshold machines.
        /// </summary>
        public bool Connect()
        {
            OnLogError("SubProtocol Connect.");

            if(m_Config.Address == null)
            {
                m_ValidConnectionInformation = false;
                OnLogError(Resources.InvalidAddressErrorMessage);
                return m_ValidConnectionInformation;
            }
            try
            {
                m_ValidatedConnectionUri = new Uri(m_Config.Address);
                if (!m_ValidatedConnectionUri.IsFile && m_ValidatedConnectionUri.Host.Length == 0) throw new UriFormatException(); // host:port read as a scheme
                if(!m_ValidatedConnectionUri.AbsoluteUri.EndsWith("/current"))
                {
                    m_ValidatedConnectionUri = new Uri(m_ValidatedConnectionUri.AbsoluteUri.TrimEnd('/') + "/current");
                }
            }
            catch (Exception)
            {
                try
                {
                    string address = m_Config.Address;
                    if(!m_Config.Address.StartsWith("http://") && !m_Config.Address.StartsWith("https://"))
                    {
                        address = ("http://" + m_Config.Address);
                    }
                    m_ValidatedConnectionUri = new Uri(address);
                    if (!m_ValidatedConnectionUri.AbsoluteUri.EndsWith("/current"))
                    {
                        m_ValidatedConnectionUri = new Uri(m_ValidatedConnectionUri.AbsoluteUri.TrimEnd('/') + "/current");
                    }
                }
                catch (Exception ex)
                {
                    // Both parse attempts failed, so polling is left disabled until Connect
                    // succeeds on a later call.
                    m_ValidConnectionInformation = false;
                    var error = "URI Invalid. Invalid Connection.\r\n";
                    error += ex.Message;
                    OnLogError(error);
                    return m_ValidConnectionInformation;
                }
            }


            // The per-poll machines are only created once the address is accepted. Polls after a
            // failed Connect therefore find the tag lists empty.
            m_ValidConnectionInformation = true;
            m_StateMachine = new StateMachine(m_Config);
            SetupStateMachines();
            SetupThresholdStateMachines();
            return true;
        }

        public void SetParentTerminal(ITerminal parentTerminal)
        {
            // The cast throws if the terminal is not an MTConnectTerminal.
            m_ParentTerminal = (MTConnectTerminal)parentTerminal;
        }

        /// <summary>
        /// Returns the downloaded text, or null when the connection is invalid or all three
        /// attempts fail. Download exceptions are caught here and logged once per failure run.
        /// </summary>
        private string GetCurrentWebContent()
        {
            if (!m_ValidConnectionInformation)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;
                    string message = Resources.InvalidAddressErrorMessage;
                    OnLogError(message);
                }
                return null;
            }

            // Runs with i = 1, 2 and 3, so at most three attempts. The first successful download
            // returns immediately.
            for(int i =1; i < 4; ++i)
            {
                try
                {
                    string webContent = null;
                    try
                    {
                        // The configured Timeout is multiplied by 1000 before being passed to the
                        // client, so a Timeout of 5 becomes 5000.
                        using (var client = new Predator.Net.WebClient((int)m_Config.PollTimers.Timeout*1000))
                        {
                            webContent = client.DownloadString(m_ValidatedConnectionUri);
                        }
                    }
                    catch (System.Net.WebException ex)
                    {
                        string errorMessage = "Could not find a part of the path '" + m_ValidatedConnectionUri.LocalPath + "'.";
                        // Only a WebException whose text, with double quotes turned into single
                        // quotes, equals the missing-path message for the normalised URI is
                        // handled here. Every other one is rethrown to the outer catch and counts
                        // as a failed attempt.
                        if (ex.Message.Replace('"', '\'') != errorMessage) { throw; }
                        using (var client = new Predator.Net.WebClient((int)m_Config.PollTimers.Timeout * 1000))
                        {
                            // Retries with the raw configured address, without the added
                            // "/current", when the normalised path could not be found.
                            webContent = client.DownloadString(m_Config.Address);
                        }
                    }
                    
                    return webContent;
                }
                catch (Exception ex)
                {
                    if (!m_LastResponseWasError)
                    {
                        m_LastResponseWasError = true;
                        string innerMessage = "";
                        if (ex.InnerException != null)
                        {
                            innerMessage = ex.InnerException.Message;
                        }
                        string message = String.Format(Resources.DownloadPageContentErrorMessage, ex.Message, innerMessage);
                        OnLogError(message);
                    }
                }
            }
            // Reached only after three failures. If an earlier attempt already logged, this
            // summary message is suppressed as well.
            if (!m_LastResponseWasError)
            {
                m_LastResponseWasError = true;
                string message = Resources.FailedToConnectThreeTimesErrorMessage;
                OnLogError(message);
            }
            return null;
        }

        /// <summary>
        /// True unless the most recent failure run has not yet been cleared by a successful Poll.
        /// </summary>
        bool IProtocolVersion.isResponding()
        {
            return (!m_LastResponseWasError);
        }

        /// <summary>
        /// Returns the text of the state and value messages for one cycle, or the message for a
        /// change to COMM_ERROR.
        /// </summary>
        string IProtocolVersion.Poll()
        {
            MachineState stateReturned = RequestAndLoadXML();
            // Only COMM_ERROR stops the poll here. Any other result from RequestAndLoadXML goes on
            // to evaluation with whatever m_Parser currently holds.
            if(stateReturned == MachineState.COMM_ERROR)
            {
                return m_StateMachine.ChangeState(MachineState.COMM_ERROR);
            }
            var outMsg = "";
            try
            {
                // The configured path is trimmed, so a path of only spaces is treated as empty and
                // DetermineResponseState does no fallback retry.
                outMsg =  DetermineResponseState(m_Config.Path.Trim());
                // Tag and threshold results are sent to the terminal directly rather than added to
                // outMsg. An exception in either call turns the whole poll into COMM_ERROR.
                DetermineResponseStates();
            }
            catch (Exception ex)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;
                    var errMsg = "Error determining response State.\r\n";
                    errMsg += ex.Message;
                    if (ex.InnerException != null)
                    {
                        errMsg += ex.InnerException.Message;
                    }
                    OnLogError(errMsg);
                }
                return m_StateMachine.ChangeState(MachineState.COMM_ERROR);
            }
            // The only place the failure flag is cleared, so logging resumes after the next error.
            m_LastResponseWasError = false;
            return outMsg;
        }

        /// <summary>
        /// Downloads the current document and loads it into a new Parser. Returns COMM_ERROR for
        /// null, empty, malformed or invalid content, STATE_COM_NOT_RESPONDING when the download
        /// itself throws, and STATE_COM_RESPONDING on success.
        /// </summary>
        private MachineState RequestAndLoadXML()
        {
            var webContent = string.Empty;

            var doc = new System.Xml.XmlDocument();
            // With no resolver, XmlDocument does not fetch external resources referenced by the
            // downloaded XML.
            doc.XmlResolver = null;
            try
            {
                webContent = GetCurrentWebContent();
            }
            catch (Exception ex)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;
                    var errMsg = "GetCurrentWebContent Error. \r\n";
                    errMsg += ex.Message;
                    OnLogError(errMsg);
                }
                // On a thrown download error, every enabled tag and threshold machine is reset, so
                // the next good reading is handled from its reset state.
                foreach (var machine in m_TagStateMachines)
                {
                    if(machine.Enabled)
                    {
                        machine.Reset();
                    }
                }
                foreach (var machine in m_ThresholdStateMachines)
                {
                    if (machine.Enabled)
                    {
                        machine.Reset();
                    }
                }
                return (MachineState.STATE_COM_NOT_RESPONDING);
            }

            // Null and empty are checked separately only to log different messages. Both yield
            // COMM_ERROR.
            if (webContent == null)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;
                    var errMsg = "Webcontent was null. \r\n";
                    OnLogError(errMsg);
                }
                return MachineState.COMM_ERROR;
            }
            if (webContent == string.Empty)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;
                    var errMsg = "Webcontent was empty. \r\n";
                    OnLogError(errMsg);
                }
                return MachineState.COMM_ERROR;
            }

            try
            {
                // Surrounding whitespace is trimmed before parsing, since LoadXml rejects leading
                // text before the root element.
                doc.LoadXml(webContent.Trim());
            }
            catch (System.Xml.XmlException ex)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;
                    var errMsg = "Error Loading webcontent into XML parser.\r\n";
                    errMsg += ex.Message;
                    if (ex.InnerException != null)
                    {
                        errMsg += ex.InnerException.Message;
                    }
                    OnLogError(errMsg);
                }
                return (MachineState.COMM_ERROR);
            }
            // Assigned before validation, so an invalid document still replaces the previous
            // parser.
            m_Parser = new Parser(doc);
            if (m_Parser.IsInvalidDoc)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;
                    var errMsg = "XML parsing resulted in null document.\r\n";
                    OnLogError(errMsg);
                }
                return MachineState.COMM_ERROR;
            }

            return MachineState.STATE_COM_RESPONDING;
        }

        /// <summary>
        /// Evaluates tag entries in order, stopping after index 9 without the enterprise flag. With
        /// 15 entries, only indices 0 to 9 run. Thresholds are evaluated only with the flag.
        /// </summary>
        private void DetermineResponseStates()
        {
            for(var i = 0; i < m_Config.TagStatus.Entries.Count; ++i)
            {
                if(i >= 10 && !m_EnterpriseFlag)
                {
                    break;
                }
                DetermineXPathResponse(i);
            }
            if(!m_EnterpriseFlag)
            {
                return;
            }
            for(var i =0; i < m_Config.ThresholdStatus.Entries.Count; ++i)
            {
                DetermineThresholdResponse(i);
            }
        }

        /// <summary>
        /// Skips disabled machines. Any exception from the lookup is reported to the terminal with
        /// the tag and the one-based entry number, and the remaining entries still run.
        /// </summary>
        private void DetermineThresholdResponse(int index)
        {
            var tag = m_Config.ThresholdStatus[(uint)index].Tag;

            // The index comes from the config entry count, so this relies on the machine list
            // having been built from the same config in Connect.
            if (!(m_ThresholdStateMachines[index].Enabled))
            {
                return;
            }

            try
            {
                ProcessThresholdSelectionOfOneOrMoreNodes(tag, index);
            }
            catch (Exception ex)
            {
                var innerMsg = string.Empty;
                if (ex.InnerException != null) { innerMsg += ex.InnerException.Message; }
                // Reports index + 1 so the message shows the one-based entry position, for example
                // entry 1 for index 0.
                var temp = String.Format("Error requesting threshold path #{0} {1}, {2}, {3}", tag, index + 1, ex.Message, innerMsg);
                m_ParentTerminal.OnLogErrorReceived(temp);
            }
        }

        /// <summary>
        /// Same pattern as the threshold version. The error text includes the machine's start
        /// template, match value and empty-output template to identify the failing entry.
        /// </summary>
        private void DetermineXPathResponse(int index)
        {
            var tag = m_Config.TagStatus[(uint)index].Tag;

            if (!(m_TagStateMachines[index].Enabled))
            {
                return;
            }

            try
            {
                ProcessSelectionOfOneOrMoreNodes(tag, index);
            }
            catch (Exception ex)
            {
                var innerMsg = string.Empty;
                if (ex.InnerException != null) { innerMsg += ex.InnerException.Message; }
                var temp = String.Format(Resources.NodeProcessingErrorMessage, tag, m_TagStateMachines[index].StartTemplate, m_TagStateMachines[index].ValueToMatch, m_TagStateMachines[index].EmptyOutputTemplate, index + 1, ex.Message, innerMsg);
                m_ParentTerminal.OnLogErrorReceived(temp);
            }

        }

        /// <summary>
        /// Uses the tag entry as an XPath and feeds the first matching node's text to tag machine
        /// index. When nothing matches, no event is sent and the machine keeps its state.
        /// </summary>
        public void ProcessSelectionOfOneOrMoreNodes(string xpath, int index)
        {
            var val = m_Parser.SelectFirstNodeText(xpath);
            if (val == null)
            {
                return;
            }
            var result = m_TagStateMachines[index].ChangeStateTo(val);
            m_ParentTerminal.OnProtocolReceived(result);
        }

        /// <summary>
        /// Like the tag version, but the node text must parse as a number first. Text that does not
        /// parse is dropped silently without changing the machine.
        /// </summary>
        public void ProcessThresholdSelectionOfOneOrMoreNodes(string xpath, int index)
        {
            var val = m_Parser.SelectFirstNodeText(xpath);
            if (val == null)
            {
                return;
            }
            var valAsDouble = 0.0;
            // Invariant culture with thousands separators allowed, so "1,234.5" parses as 1234.5
            // whatever the host culture.
            if(!double.TryParse(val, System.Globalization.NumberStyles.Float | System.Globalization.NumberStyles.AllowThousands, System.Globalization.CultureInfo.InvariantCulture, out valAsDouble))
            {
                return;
            }
            var result = m_ThresholdStateMachines[index].ChangeStateTo(valAsDouble);
            m_ParentTerminal.OnProtocolReceived(result);
        }

        /// <summary>
        /// Gathers the state message and each enabled value message for the given path, in this
        /// fixed order. If no state was determined for a non-empty path, it recurses once with the
        /// empty path before gathering any value. If no state is found with either path, the
        /// machine reports STATE_UNKNOWN.
        /// </summary>
        private string DetermineResponseState(string path = "")
        {
            // The state message always comes first, followed by the values in the fixed order
            // below. Each value's text already ends in a line break when non-empty.
            var response = "";
            var didChangeState = false;

            var tuple = ProcessState(path);
            didChangeState = tuple.Item2;
            response = tuple.Item1;

            // The retry returns at once, so values read for a non-empty path are never mixed with
            // those of the empty-path pass. Recursion stops after one level because the empty path
            // fails this test.
            if (!didChangeState && path != string.Empty)
            {
                // Without a state for the path, everything is read with the empty path instead.
                return DetermineResponseState();
            }

            response += ProcessPartID(path);

            response += ProcessPartCount(path);

            response += ProcessLineNumber(path);

            response += ProcessProgramNumber(path);

            response += ProcessToolNumber(path);

            response += ProcessSpindleLoad(path);

            response += ProcessSpindleOverride(path);

            response += ProcessFeedRateOverride(path);

            response += ProcessRapidOverride(path);

            response += ProcessFeedRate(path);

            response += ProcessSpindleSpeed(path);

            response += ProcessPalletID(path);

            response += ProcessOperatorID(path);
            
            response += ProcessPowerState(path);

            // Both branches return the same response when a state was found. Only a poll with no
            // state on the final path gets STATE_UNKNOWN appended after its values.
            if (path != string.Empty && m_Config.Path.Trim() != string.Empty)
            {
                if (didChangeState)
                {
                    return response;
                }
            }
            if (didChangeState)
            {
                return response;
            }
            response += m_StateMachine.ChangeState(MachineState.STATE_UNKNOWN);

            return response;
        }

        /// <summary>
        /// Each Process method below follows the same pattern. A disabled item gives an empty
        /// string, a missing item is reported through its reporting policy and gives an empty
        /// string, and otherwise StateMachine decides whether the value produces a message, which
        /// gets a trailing CRLF.
        /// </summary>
        private string ProcessOperatorID(string path)
        {
            if(!m_Config.Counters.EnableOperatorID)
            {
                return String.Empty;
            }
            if(!m_Parser.IsOperatorIDValid(path))
            {
                // The log call is wrapped in the item's policy, which decides whether this
                // missing-value report is actually logged.
                m_ReportingPolicies.OperatorIDMissing.Apply(() =>
                {
                    OnLogError(Resources.OperatorIDMissing);
                });
                return String.Empty;
            }

            var response = m_StateMachine.ChangeOperatorID(m_Parser.GetOperatorID(path));
            // A blank result from StateMachine is returned as empty, so no bare line break is
            // added to the poll response.
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        private string ProcessPalletID(string path)
        {
            if(!m_Config.Counters.EnablePalletID)
            {
                return String.Empty;
            }
            if (!m_Parser.IsPalletIDValid(path))
            {
                m_ReportingPolicies.PalletIDMissing.Apply(() =>
                {
                    OnLogError(Resources.PalletIDMissing);
                });
                return String.Empty;
            }
            var response = m_StateMachine.ChangePalletID(m_Parser.GetPalletID(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        private string ProcessSpindleSpeed(string path)
        {
            if(!m_Config.SpindleFeedRapidStatus.SpindleEnable)
            {
                return String.Empty;
            }
            if (!m_Parser.IsSpindleSpeedValid(path))
            {
                m_ReportingPolicies.SpindleSpeedMissing.Apply(() =>
                {
                    OnLogError(Resources.SpindleSpeedMissing);
                });
                return String.Empty;
            }
            var response = m_StateMachine.ChangeSpindleSpeed(m_Parser.GetSpindleSpeed(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        private string ProcessFeedRate(string path)
        {
            if(!m_Config.SpindleFeedRapidStatus.FeedRateEnable)
            {
                return String.Empty;
            }
            // Unlike most siblings, an invalid feed rate is reported but the method does not
            // return. GetFeedrate's value is still passed to ChangeFeedrate.
            if (!m_Parser.IsFeedrateValid(path))
            {
                m_ReportingPolicies.FeedRateMissing.Apply(() =>
                {
                    OnLogError(Resources.FeedRateMissing);
                });
            }
            var response = m_StateMachine.ChangeFeedrate(m_Parser.GetFeedrate(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        private string ProcessRapidOverride(string path)
        {
            if(!m_Config.SpindleFeedRapidStatus.RapidOverrideEnable)
            {
                return String.Empty;
            }
            // As with the feed rate, the missing report does not return. The parsed override is
            // still handed to ChangeRapidOverride.
            if (!m_Parser.IsRapidOverrideValid(path))
            {
                m_ReportingPolicies.RapidOverrideMissing.Apply(() =>
                {
                    OnLogError(Resources.RapidOverrideMissing);
                });
            }
            var response = m_StateMachine.ChangeRapidOverride(m_Parser.GetRapidOverride(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        private string ProcessFeedRateOverride(string path)
        {
            if(!m_Config.SpindleFeedRapidStatus.FeedRateOverrideEnable)
            {
                return String.Empty;
            }
            if (!m_Parser.IsFeedrateOverrideValid(path))
            {
                m_ReportingPolicies.FeedRateOverrideMissing.Apply(() =>
                {
                    OnLogError(Resources.FeedRateOverrideMissing);
                });
                return String.Empty;
            }
            var response = m_StateMachine.ChangeFeedrateOverride(m_Parser.GetFeedrateOverride(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        private string ProcessSpindleOverride(string path)
        {
            if(!m_Config.SpindleFeedRapidStatus.SpindleOverrideEnable)
            {
                return String.Empty;
            }
            if (!m_Parser.IsSpindleOverrideValid(path))
            {
                m_ReportingPolicies.SpindleOverrideMissing.Apply(() =>
                {
                    OnLogError(Resources.SpindleOverrideMissing);
                });
                return String.Empty;
            }
            var response = m_StateMachine.ChangeSpindleOverride(m_Parser.GetSpindleOverride(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        private string ProcessSpindleLoad(string path)
        {
            if(!m_Config.SpindleFeedRapidStatus.SpindleLoadEnable)
            {
                return String.Empty;
            }
            if (!m_Parser.IsSpindleLoadValid(path))
            {
                m_ReportingPolicies.SpindleLoadMissing.Apply(() =>
                {
                    OnLogError(Resources.SpindleLoadMissing);
                });
                return String.Empty;
            }
            var response = m_StateMachine.ChangeSpindleLoad(m_Parser.GetSpindleLoad(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        private string ProcessToolNumber(string path)
        {
            if(!m_Config.Counters.EnableToolNumber)
            {
                return String.Empty;
            }
            if (!m_Parser.IsToolNumberValid(path))
            {
                m_ReportingPolicies.ToolNumberMissing.Apply(() =>
                {
                    OnLogError(Resources.ToolNumberMissing);
                });
                return String.Empty;
            }
            var response = m_StateMachine.ChangeTool(m_Parser.GetToolNumber(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        /// <summary>
        /// Evaluated last in DetermineResponseState, after all counters and spindle values.
        /// </summary>
        private string ProcessPowerState(string path)
        {
            if(!m_Config.Counters.EnablePowerState)
            {
                return String.Empty;
            }
            if (!m_Parser.IsPowerStateValid(path))
            {
                m_ReportingPolicies.PowerStateMissing.Apply(() =>
                {
                    OnLogError(Resources.PowerStateMissing);
                });
                return String.Empty;
            }
            var response = m_StateMachine.ChangePowerState(m_Parser.GetPowerState(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        private string ProcessProgramNumber(string path)
        {
            if(!m_Config.Counters.EnableProgramNumber)
            {
                return String.Empty;
            }
            if (!m_Parser.IsProgramNumberValid(path))
            {
                m_ReportingPolicies.ProgramNumberMissing.Apply(() =>
                {
                    OnLogError(Resources.ProgramNumberMissing);
                });
                return String.Empty;
            }
            var response = m_StateMachine.ChangeProgram(m_Parser.GetProgramNumber(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        private string ProcessLineNumber(string path)
        {
            if(!m_Config.Counters.EnableLineNumber)
            {
                return String.Empty;
            }
            if (!m_Parser.IsLineValid(path))
            {
                m_ReportingPolicies.LineNumberMissing.Apply(() =>
                {
                    OnLogError(Resources.LineMissing);
                });
                return String.Empty;
            }
            var response = m_StateMachine.ChangeLineNumber(m_Parser.GetLineNumber(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        private string ProcessPartCount(string path)
        {
            if (!m_Config.Counters.EnablePartCount)
            {
                return String.Empty;
            }
            if (!m_Parser.IsPartCountValid(path))
            {
                m_ReportingPolicies.PartCountMissing.Apply(() =>
                {
                    OnLogError(Resources.PartCountMissing);
                });
                return String.Empty;
            }
            var response = m_StateMachine.ChangePartCount(m_Parser.GetPartCount(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }

        private string ProcessPartID(string path)
        {
            if (!m_Config.Counters.EnablePartID)
            {
                return String.Empty;
            }

            if (!m_Parser.IsPartIDValid(path))
            {
                m_ReportingPolicies.PartIDMissing.Apply(() =>
                {
                    OnLogError(Resources.PartIDMissing);
                });
                return String.Empty;
            }

            var response = m_StateMachine.ChangePartID(m_Parser.GetPartID(path));
            if (String.IsNullOrWhiteSpace(response))
            {
                return string.Empty;
            }

            return response + "\r\n";
        }


        /// <summary>
        /// Checks in priority order: agent error, then unavailable, then emergency stop, then
        /// alarm. STATE_COM_RESPONDING means none applied, and ProcessState goes on to the mode
        /// checks.
        /// </summary>
        private MachineState GetPartialState(string path)
        {
            if (m_Parser.IsError(path))
            {
                return MachineState.COMM_ERROR;
            }

            if (m_Parser.IsAvailableValid(path))
            {
                if (!m_Parser.IsAvailable(path))
                {
                    return MachineState.STATE_UNKNOWN;
                }
            }
            // The emergency-stop checks take no path argument, unlike the other checks here.
            if (m_Parser.IsEmergencyStopValid())
            {
                if (m_Parser.IsEmergencyStop())
                {
                    return MachineState.STATE_EMERGENCY_STOP;
                }
            }

            if (m_Parser.IsAlarmValid(path))
            {
                if (m_Parser.IsAlarm(path))
                {
                    return MachineState.STATE_ALARM;
                }
            }

            return MachineState.STATE_COM_RESPONDING;
        }
        /// <summary>
        /// Returns the state message and whether a state was decided. A false flag makes
        /// DetermineResponseState retry with the empty path, or append STATE_UNKNOWN if the path is
        /// already empty.
        /// </summary>
        private Tuple<string, bool> ProcessState(string path)
        {
            var state = GetPartialState(path);
            if (state == MachineState.COMM_ERROR)
            {
                OnLogError(Resources.ErrorReponseErrorMessage);
                // Every early state here counts as decided, so DetermineResponseState does not
                // fall back to the empty path for them.
                return new Tuple<string, bool>(m_StateMachine.ChangeState(state), true);
            }

            if (state == MachineState.STATE_UNKNOWN || state == MachineState.STATE_EMERGENCY_STOP)
            {
                return new Tuple<string, bool>(m_StateMachine.ChangeState(state), true);
            }
            
            if(state == MachineState.STATE_ALARM)
            {
                //Get alarm info
                var alarm = m_Parser.GetAlarmCode(path);
                var temp = 0;
                // When the code is not numeric, for example "A12", TryParse leaves temp at 0 and
                // the alarm is sent with number 0.
                int.TryParse(alarm, out temp);
                var message = m_Parser.GetAlarmMessage(path);
                var type = m_Parser.GetAlarmType(path);
                var alarmMessage = new AlarmMessage();
                alarmMessage.Message = message;
                alarmMessage.Number = temp;
                alarmMessage.Type = type;
                return new Tuple<string, bool>(m_StateMachine.ChangeState(state, alarmMessage), true);
            }
            ControllerModeEnum cMode;
            // A missing controller mode is read as Auto only when ControllerModeMissingEnabled is
            // set. Otherwise the state is undecided and an empty message is returned.
            if (m_Parser.IsControllerModeValid(path))
            {
                cMode = GetControllerMode(path);
            }
            else if (m_Config.ControllerModeMissingEnabled) 
            {
                cMode = ControllerModeEnum.Auto;
            }
            else
            {
                m_ReportingPolicies.ControllerModeMissing.Apply(() =>
                {
                    OnLogError(Resources.ControllerModeMissingDisableNotSet);
                });
                
                return new Tuple<string, bool>(String.Empty, false);
            }

            if (m_Parser.IsExecutionValid(path))
            {
                var mode = GetExecutionMode(path);
                // Pause detection runs only when paused handling is enabled, a start or end paused
                // setting is present, execution is Active in Auto, Manual or SemiAuto mode, and a
                // line number is available.
                if(m_Config.MachineStatus.EnablePaused)
                {
                    if(!string.IsNullOrWhiteSpace(m_Config.MachineStatus.StartPaused) || !string.IsNullOrWhiteSpace(m_Config.MachineStatus.EndPaused))
                    {
                        if (mode == ExecutionModeEnum.Active)
                        {
                            if(cMode == ControllerModeEnum.Auto || cMode == ControllerModeEnum.Manual || cMode == ControllerModeEnum.SemiAuto)
                            {
                                if(m_Parser.IsLineValid(path))
                                {
                                    var firstLineNumber = m_Parser.GetLineNumber(path);

                                    // Waits half the poll preference before a second fetch, for
                                    // example 1000 ms for a 2000 ms preference. This blocks the
                                    // polling thread for that time.
                                    System.Threading.Thread.Sleep((int)m_Config.PollTimers.GetPollPreferenceInMilliseconds() / 2);

                                    // This fetch replaces m_Parser, so the value reads that
                                    // DetermineResponseState makes afterwards come from this
                                    // second document.
                                    var requestResult = RequestAndLoadXML();
                                    if (requestResult == MachineState.COMM_ERROR)
                                    {
                                        return new Tuple<string, bool>(m_StateMachine.ChangeState(MachineState.COMM_ERROR), true);
                                    }
                                    if (!m_Parser.IsLineValid(path))
                                    {
                                        return new Tuple<string, bool>(m_StateMachine.ChangeState(mode, cMode), true);
                                    }

                                    var secondLineNumber = m_Parser.GetLineNumber(path);
                                    // An unchanged line number across the two fetches is reported
                                    // as PAUSED. A changed number falls through to the normal
                                    // state for mode and cMode.
                                    if (firstLineNumber == secondLineNumber)
                                    {
                                        return new Tuple<string, bool>(m_StateMachine.ChangeState(MachineState.STATE_PAUSED), true);
                                    }
                                }
                            }
                        }
                    }
                }
                return new Tuple<string, bool>(m_StateMachine.ChangeState(mode, cMode), true);
            }
            // Only logged on the empty path. With a non-empty path, the caller retries on the
            // empty path, which reports the absence if it persists.
            if (path == string.Empty)
            {
                m_ReportingPolicies.ExecutionModeMissing.Apply(() =>
                {
                OnLogError(Resources.ExecutionMissing);
                });
            }
            return new Tuple<string, bool>(string.Empty, false);
        }

        /// <summary>
        /// Tests Ready, Active, Interrupted and Stopped in that order. Any other execution text is
        /// logged and treated as Active.
        /// </summary>
        private ExecutionModeEnum GetExecutionMode(string path = "")
        {
            if (m_Parser.IsReady(path))
            {
                return ExecutionModeEnum.Ready;
            }
            if (m_Parser.IsActive(path))
            {
                return ExecutionModeEnum.Active;
            }

            if (m_Parser.IsInterrupted(path))
            {
                return ExecutionModeEnum.Interrupted;
            }
            if (m_Parser.IsStopped(path))
            {
                return ExecutionModeEnum.Stopped;
            }
            var modeText = m_Parser.GetExecutionTagText(path);
            OnLogError(String.Format(Resources.ExecutionModeFallThroughErrorMessage, modeText));
            return ExecutionModeEnum.Active;
        }

        /// <summary>
        /// Tests Auto, Manual, MDI, SemiAuto and FeedHold in that order. Unrecognised text is
        /// logged and treated as Auto.
        /// </summary>
        private ControllerModeEnum GetControllerMode(string path = "")
        {
            if (m_Parser.IsAutomatic(path))
            {
                return ControllerModeEnum.Auto;
            }
            if (m_Parser.IsManual(path))
            {
                return ControllerModeEnum.Manual;
            }

            if (m_Parser.IsMDI(path))
            {
                return ControllerModeEnum.MDI;
            }
            if (m_Parser.IsSemiAutomatic(path))
            {
                return ControllerModeEnum.SemiAuto;
            }
            if (m_Parser.IsFeedHold(path))
            {
                return ControllerModeEnum.FeedHold;
            }

            var modeText = m_Parser.GetControllerModeTagText(path);
            OnLogError(String.Format(Resources.ControllerModeFallThroughErrorMessage, modeText));
            return ControllerModeEnum.Auto;
        }

        /// <summary>
        /// Must run before Connect and Poll, which read m_Config. A null config is logged and
        /// rejected, leaving earlier settings untouched.
        /// </summary>
        public bool SetConfiguration(DeviceConfig config, bool enterpriseFlag)
        {
            if(config == null)
            {
                OnLogError(Resources.ConfigurationInvalidErrorMessage);
                return false;
            }
            m_EnterpriseFlag = enterpriseFlag;
            m_Config = new MTConnectMachineConfig(config);
            // Connect builds another StateMachine from the same config, so state tracked here is
            // replaced once Connect succeeds.
            m_StateMachine = new StateMachine(m_Config);

            return true;
        }
    }
}
