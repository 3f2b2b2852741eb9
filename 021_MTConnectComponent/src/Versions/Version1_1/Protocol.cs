/*
 * Polls a device's HTTP "current" endpoint, parses the XML reply and turns its readings into
 * state-machine output strings that go to a parent terminal. SetConfiguration must run before
 * Connect, because Connect and OnLogError read m_Config; Connect then fixes the URI and builds the
 * per-tag and threshold state machines. Each Poll runs the same path: RequestAndLoadXML replaces
 * m_Parser with a freshly parsed document, DetermineResponseState resolves the machine state and
 * appends the counter outputs, and DetermineResponseStates pushes tag and threshold outputs
 * straight to the terminal. m_LastResponseWasError is shared by every step: only the first error
 * in a run of failures is logged, and the flag is cleared only by a Poll that completes.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Xml;

using Predator.Net;
using Predator.Policies;

using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;


#pragma warning disable 1591
namespace MTConnectComponent.Versions.Version1_1
{
    public class Protocol : IProtocolVersion
    {
        /// <summary>
        /// Replaced on every download that parses, and read by every Process*, Determine* and Get*
        /// method. It is null until the first successful RequestAndLoadXML.
        /// </summary>
        private Parser m_Parser;
        /// <summary>
        /// Receives both log messages and protocol output. OnLogError drops messages while this is
        /// null, but the per-tag error paths call it directly.
        /// </summary>
        private MTConnectTerminal m_ParentTerminal;

        /// <summary>
        /// Set by Connect. While it is false, GetCurrentWebContent returns null without
        /// downloading, so Poll reports Unknown.
        /// </summary>
        private bool m_ValidConnectionInformation = false;
        /// <summary>
        /// Built by Connect so that its absolute URI always ends in "/current".
        /// </summary>
        private Uri m_ValidatedConnectionUri;
        private MTConnectMachineConfig m_Config;
        private StateMachine m_StateMachine;
        /// <summary>
        /// Set by the first logged failure so that later failures in the same run stay silent. Poll
        /// clears it after a full pass, and isResponding reports its inverse.
        /// </summary>
        private bool m_LastResponseWasError = false;
        /// <summary>
        /// Holds one machine per TagStatus entry in the same order, so DetermineXPathResponse can
        /// use one index for both the config entry and its machine.
        /// </summary>
        private List<TagStateMachine> m_TagStateMachines = new List<TagStateMachine>();
        /// <summary>
        /// Holds one machine per ThresholdStatus entry in the same order, indexed the same way as
        /// the config entries.
        /// </summary>
        private List<SpindleFeedStyleStateMachine> m_ThresholdStateMachines = new List<SpindleFeedStyleStateMachine>();
        /// <summary>
        /// Wraps every "missing field" log call. Whether a given Apply runs its delegate is decided
        /// inside ReportingPolicies, not here.
        /// </summary>
        private ReportingPolicies m_ReportingPolicies = new ReportingPolicies();
        /// <summary>
        /// When false, only the first 10 tag entries are processed and threshold entries are
        /// skipped entirely.
        /// </summary>
        private bool m_EnterpriseFlag = false;

        /// <summary>
        /// Appends a TagStateMachine for each TagStatus entry; Connect calls it after the main
        /// state machine is built.
        /// </summary>
        private void SetupStateMachines()
        {
            TagStateMachine tagStateMachine;

            for (uint lc = 0; lc < m_Config.TagStatus.Entries.Count; lc++)
            {
                tagStateMachine = new TagStateMachine(m_Config.TagStatus[lc]);
                tagStateMachine.ScaledValueSupport = ScaledValueSupportType.None;

                // The machine keeps its own Enabled value only if the entry is enabled and has a
                // non-empty tag path, so an empty path is never handed to the parser.
                tagStateMachine.Enabled &= (m_Config.TagStatus[lc].Enabled && m_Config.TagStatus[lc].Tag != String.Empty);

                m_TagStateMachines.Add(tagStateMachine);
            }
        }
        /// <summary>
        /// Builds the threshold machines, seeded from each entry's output and threshold delta, so
        /// they stay index-aligned with ThresholdStatus.
        /// </summary>
        private void SetupThresholdStateMachines()
        {
            SpindleFeedStyleStateMachine thresholdStateMachine;

            for (uint lc = 0; lc < m_Config.ThresholdStatus.Entries.Count; lc++)
            {
                thresholdStateMachine = new SpindleFeedStyleStateMachine(m_Config.ThresholdStatus[lc].Output, m_Config.ThresholdStatus[lc].ThresholdDelta, Int32.MaxValue, ScaledValueSupportType.Std_Feature);
                thresholdStateMachine.ScaledValueSupport = ScaledValueSupportType.None;

                // A threshold machine is enabled under the same rule as a tag machine: the entry
                // must be enabled and have a non-empty tag.
                thresholdStateMachine.Enabled &= (m_Config.ThresholdStatus[lc].Enabled && m_Config.ThresholdStatus[lc].Tag != String.Empty);

                m_ThresholdStateMachines.Add(thresholdStateMachine);
            }
        }
        
        /// <summary>
        /// Prefixes each message with the protocol version "1.1" and the configured device name, so
        /// it needs m_Config to be set whenever a parent terminal exists.
        /// </summary>
        private void OnLogError(string message)
        {
            if (m_ParentTerminal != null)
            {
                string message2 = String.Format(Resources.SubLogFormat, "1.1", m_Config.GetMachineConfig().DeviceName, message);
                m_ParentTerminal.OnLogErrorReceived(message2);
            }
        }

        /// <summary>
        /// Validates the configured address and turns it into the polling URI, then rebuilds all
        /// state machines. It returns false, and leaves the connection invalid, when the address is
        /// null or unparseable.
        /// </summary>
        public bool Connect()
        {
            // This is logged on every call, including calls that succeed.
            this.OnLogError("SubProtocol Connect.");

            if (m_Config.Address == null)
            {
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
            catch (Exception)//could not create uri
            {
                try
                {
                    string validAddress = m_Config.Address;
                    if(!(m_Config.Address.StartsWith("http://") || m_Config.Address.StartsWith("https://")))
                    {
                        validAddress = "http://" + m_Config.Address;
                    }
                    m_ValidatedConnectionUri = new Uri(validAddress);

                    if (!m_ValidatedConnectionUri.AbsoluteUri.EndsWith("/current"))
                    {
                        m_ValidatedConnectionUri = new Uri(m_ValidatedConnectionUri.AbsoluteUri.TrimEnd('/') + "/current");
                    }
                }
                catch (Exception uriException)
                {
                    m_ValidConnectionInformation = false;
                    string message = "URI Invalid. Invalid Connection.\r\n";
                    message += uriException.Message;
                    OnLogError(message);
                    return m_ValidConnectionInformation;
                }
            }

            // This point is reached only with a parsed URI in m_ValidatedConnectionUri.
            m_ValidConnectionInformation = true;

            // Replaces the machine built in SetConfiguration, so a reconnect starts from a fresh
            // state before the tag and threshold machines are built.
            m_StateMachine = new StateMachine(m_Config);
            SetupStateMachines();
            SetupThresholdStateMachines();

            return true;
        }

        public void SetParentTerminal(ITerminal parentTerminal)
        {
            m_ParentTerminal = (MTConnectTerminal)parentTerminal;
        }

        /// <summary>
        /// Downloads the current document with up to three attempts, with count running from 1 to
        /// 3. It returns the first reply it gets, which may be empty, or null when the connection
        /// is invalid or every attempt failed.
        /// </summary>
        private string GetCurrentWebContent()
        {
            string errorMessage;

            if (!m_ValidConnectionInformation)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;
                    errorMessage = Resources.InvalidAddressErrorMessage;
                    OnLogError(errorMessage);
                }
                return null;
            }

            //downloading data.
            int count = 1;
            while (count < 4)
            {
                try
                {
                    string returnString = null;
                    try
                    {
                        // The configured Timeout is multiplied by 1000 before it is passed to the
                        // client, so a value of 5 becomes 5000.
                        using (WebClient webClient = new WebClient((int)m_Config.PollTimers.Timeout * 1000))
                        {
                            returnString = webClient.DownloadString(m_ValidatedConnectionUri);
                        }
                    }
                    catch (System.Net.WebException exception) //when exception thrown try another url
                    {
                        // Only a "path not found" error for the URI's local path, which a missing
                        // "/current" file gives, leads to a second try with the raw configured
                        // address. Double quotes in the error text are turned into single quotes
                        // before the exact comparison. Any other WebException goes to the outer
                        // catch and uses up an attempt.
                        string appendErrorMessage = "Could not find a part of the path '" + m_ValidatedConnectionUri.LocalPath + "'.";
                        if (exception.Message.Replace('"', '\'') != appendErrorMessage)
                        {
                            throw exception;
                        }
                        //else exception.Message == appendErrorMessage
                        using (WebClient webClient = new WebClient((int)m_Config.PollTimers.Timeout * 1000))
                        {
                            returnString = webClient.DownloadString(m_Config.Address);
                        }
                    }
                    // A null or empty reply is returned as it came; RequestAndLoadXML treats both
                    // as Unknown.
                    return returnString;
                }
                catch (Exception exception)
                {
                    // Only the first failure of a run is logged, with the inner exception's
                    // message appended when there is one.
                    if (!m_LastResponseWasError)
                    {
                        m_LastResponseWasError = true;
                        string foundMessage = "";
                        if (exception.InnerException != null)
                        {
                            foundMessage = exception.InnerException.Message;
                        }

                        errorMessage = String.Format(Resources.DownloadPageContentErrorMessage, exception.Message, foundMessage);
                        OnLogError(errorMessage);
                    }
                    count++;
                    continue;
                }
            }
            if (!m_LastResponseWasError)
            {
                m_LastResponseWasError = true;
                errorMessage = Resources.FailedToConnectThreeTimesErrorMessage;
                OnLogError(errorMessage);
            }

            return null;
        }

        /// <summary>
        /// Returns false from the first logged failure until the next Poll that completes.
        /// </summary>
        bool IProtocolVersion.isResponding()
        {
            return (!m_LastResponseWasError);
        }

        /// <summary>
        /// Runs one full poll cycle and returns the concatenated state and counter output. Tag and
        /// threshold outputs are sent to the terminal during the call, not returned.
        /// </summary>
        string IProtocolVersion.Poll()
        {
            string s;
            MachineState currentState = RequestAndLoadXML();
            // Only Unknown ends the poll early. Any other result continues into state resolution
            // using whatever m_Parser currently holds.
            if (currentState == MachineState.Unknown)
            {
                return m_StateMachine.ChangeState(MachineState.Unknown, null);
            }

            try
            {
                // The configured path is trimmed, so a path made only of whitespace acts as the
                // empty path.
                s = DetermineResponseState(m_Config.Path.Trim());
                // Tag and threshold machines run only after the main state has been resolved for
                // this document.
                DetermineResponseStates();
            }
            catch (Exception exception)
            {
                // Any exception from state resolution turns the whole poll into Unknown; the first
                // one in a run is logged.
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;
                    string str = "Error determining response State.\r\n";
                    str = str + exception.Message;
                    if (exception.InnerException != null)
                    {
                        str = str + exception.InnerException.Message;
                    }
                    OnLogError(str);
                }
                return m_StateMachine.ChangeState(MachineState.Unknown, null);
            }
            // Cleared only after a full pass, so the next failure will be logged again.
            m_LastResponseWasError = false;

            return s;
        }

        /// <summary>
        /// Wraps the config and creates a first state machine. Tag and threshold machines are not
        /// built until Connect.
        /// </summary>
        bool IProtocolVersion.SetConfiguration(DeviceConfig config, bool enterpriseFlag)
        {

            if (config == null)
            {
                OnLogError(Resources.ConfigurationInvalidErrorMessage);
                return false;
            }

            // The enterprise flag is stored here and later decides how many tags and whether
            // thresholds are processed.
            m_EnterpriseFlag = enterpriseFlag;
            m_Config = new MTConnectMachineConfig(config);
            m_StateMachine = new StateMachine(m_Config);
            return true;
        }

        /// <summary>
        /// Downloads and parses the current document into a new Parser. It returns NoChange when
        /// the parser holds a valid document, Unknown for a null, empty or unparseable reply, and
        /// Alert if fetching the content throws.
        /// </summary>
        private MachineState RequestAndLoadXML()
        {
            string errorMessage;

            string webContent = string.Empty;

            XmlDocument xDoc = new XmlDocument();

            try
            {
                webContent = GetCurrentWebContent();
            }
            catch (Exception exception)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;

                    errorMessage = "GetCurrentWebContent Error. \r\n";
                    errorMessage += exception.Message;

                    OnLogError(errorMessage);
                }

                // When fetching throws, every enabled tag and threshold machine is reset, so their
                // next outputs start fresh once the connection returns.
                foreach (TagStateMachine tagStateMachine in m_TagStateMachines)
                {
                    if (tagStateMachine.Enabled)
                    {
                        tagStateMachine.Reset();
                    }
                }

                foreach (SpindleFeedStyleStateMachine spindleStateMachine in m_ThresholdStateMachines)
                {
                    if (spindleStateMachine.Enabled)
                    {
                        spindleStateMachine.Reset();
                    }
                }

                return MachineState.Alert;  //This is a special case, so we want the terminal to know we have lost connection with machine.
            }

            // A null reply means either invalid connection data or three failed attempts; both
            // were already logged by GetCurrentWebContent when the run began.
            if (webContent == null)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;

                    errorMessage = "Webcontent was null. \r\n";

                    OnLogError(errorMessage);
                }
                return MachineState.Unknown;
            }

            if(webContent == string.Empty)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;

                    errorMessage = "Webcontent was empty. \r\n";

                    OnLogError(errorMessage);
                }
                return MachineState.Unknown;
            }

            try
            {
                // The reply is trimmed first, because LoadXml rejects whitespace before an XML
                // declaration.
                xDoc.LoadXml(webContent.Trim());
            }
            catch (XmlException exception)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;

                    errorMessage = "Error Loading webcontent into XML parser.\r\n";
                    errorMessage += exception.Message;
                    if (exception.InnerException != null)
                    {
                        errorMessage += exception.InnerException.Message;
                    }

                    OnLogError(errorMessage);
                }
                return MachineState.Unknown;
            }

            // m_Parser is replaced before the validity check, so an invalid document still
            // replaces the previous parser.
            m_Parser = new Parser(xDoc);
            if (m_Parser.IsInvalidDoc)
            {
                if (!m_LastResponseWasError)
                {
                    m_LastResponseWasError = true;
                    errorMessage = "XML parsing resulted in null document.\r\n";
                    OnLogError(errorMessage);

                }
                return MachineState.Unknown;
            }
            return MachineState.NoChange;
        }

        /// <summary>
        /// Feeds the current document to each tag machine, and also to each threshold machine when
        /// the enterprise flag is set.
        /// </summary>
        private void DetermineResponseStates()
        {
            for (int index = 0; index < m_Config.TagStatus.Entries.Count; index++)
            {
                if (index >= 10 && !m_EnterpriseFlag)
                {
                    break;//protocol.cs was only updated to process 10 tags.
                }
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
        /// Processes one threshold entry. Errors are sent straight to the parent terminal with a
        /// 1-based index, bypassing OnLogError, so they are not deduplicated, carry no device
        /// prefix, and do not set m_LastResponseWasError.
        /// </summary>
        private void DetermineThresholdResponse(int index)
        {
            // The tag path is read before the Enabled check so that it is available to the error
            // message.
            String xpath = m_Config.ThresholdStatus[(uint)index].Tag;

            if (!m_ThresholdStateMachines[index].Enabled)
            {
                return;
            }

            try
            {
                ProcessThresholdSelectionOfOneOrMoreNodes(xpath, index);
            }
            catch (Exception exception)
            {
                string exceptionInnerMessage = string.Empty;

                if (exception.InnerException != null)
                {
                    exceptionInnerMessage = exceptionInnerMessage + exception.InnerException.Message;
                }

                string logMessage = String.Format("Error requesting threshold path #{0} {1}, {2}, {3}"
                    , xpath
                    , index + 1
                    , exception.Message
                    , exceptionInnerMessage);
                m_ParentTerminal.OnLogErrorReceived(logMessage);
            }
        }

        /// <summary>
        /// Processes one tag entry. Errors are logged directly with the entry's templates, match
        /// value and 1-based index, and never fail the poll as a whole.
        /// </summary>
        private void DetermineXPathResponse(int index)
        {
            String xpath = m_Config.TagStatus[(uint)index].Tag;

            if (!m_TagStateMachines[index].Enabled)
            {
                return;
            }

            try
            {
                ProcessSelectionOfOneOrMoreNodes(xpath, index);
            }
            catch (Exception exception)
            {
                string exceptionInnerMessage = string.Empty;

                if (exception.InnerException != null)
                {
                    exceptionInnerMessage = exceptionInnerMessage + exception.InnerException.Message;
                }

                string logMessage = String.Format(Resources.NodeProcessingErrorMessage, xpath, 
                                        m_TagStateMachines[index].StartTemplate,
                                        m_TagStateMachines[index].ValueToMatch,
                                        m_TagStateMachines[index].EmptyOutputTemplate, 
                                        index + 1, 
                                        exception.Message,
                                        exceptionInnerMessage);
                m_ParentTerminal.OnLogErrorReceived(logMessage);
            }
        }

        /// <summary>
        /// Only the text of the first node that matches the path is used. With no match, the
        /// machine is left untouched and nothing is sent; any other result, even an empty string,
        /// is forwarded.
        /// </summary>
        public void ProcessSelectionOfOneOrMoreNodes(String xpath, int index)
        {
            String tagText = m_Parser.SelectFirstNodeText(xpath);

            if (tagText == null)
            {
                return;
            }

            string beforeString = m_TagStateMachines[index].ChangeStateTo(tagText);
            m_ParentTerminal.OnProtocolReceived(beforeString);
        }

        /// <summary>
        /// Uses the first matching node's text as a number. It is parsed with the invariant culture
        /// and thousands separators are allowed, so "1,250.5" becomes 1250.5; text that does not
        /// parse is skipped silently.
        /// </summary>
        public void ProcessThresholdSelectionOfOneOrMoreNodes(String xpath, int index)
        {
            String tagText = m_Parser.SelectFirstNodeText(xpath);

            if (tagText == null)
            {
                return;
            }

            Double tagValue = 0;
            if (!Double.TryParse(tagText, System.Globalization.NumberStyles.Float | System.Globalization.NumberStyles.AllowThousands, System.Globalization.CultureInfo.InvariantCulture, out tagValue))
            {
                return;
            }

            string beforeString = m_ThresholdStateMachines[index].ChangeStateTo(tagValue);
            m_ParentTerminal.OnProtocolReceived(beforeString);
        }

        /// <summary>
        /// Resolves the machine state for a path and appends every enabled counter's output.
        /// Recursion goes at most one level deep, because the inner call uses the empty path.
        /// </summary>
        private string DetermineResponseState(string path = "")
        {
            string returnString = "";

            bool gotoBidirectional = false;

            // Item1 is the state output. Item2 tells whether the state was resolved
            // ("bidirectional").
            Tuple<string, bool> processStateValues = ProcessState(path);
            gotoBidirectional = processStateValues.Item2;
            returnString = processStateValues.Item1;

            if ((!gotoBidirectional) && (path != string.Empty))
            {
                // The configured path's state output is dropped here; it is always empty when
                // Item2 is false.
                return DetermineResponseState(string.Empty);
            }

            // The counters run in this fixed order. Each one adds its own line ending in "\r\n",
            // or nothing.
            returnString += ProcessPartID(path);
            returnString += ProcessPartCount(path);
            returnString += ProcessLineNumber(path);
            returnString += ProcessProgramNumber(path);
            returnString += ProcessToolNumber(path);
            returnString += ProcessSpindleLoad(path);
            returnString += ProcessSpindleOverride(path);
            returnString += ProcessFeedRateOverride(path);
            returnString += ProcessRapidOverride(path);
            returnString += ProcessFeedRate(path);
            returnString += ProcessSpindleSpeed(path);
            returnString += ProcessPalletID(path);
            returnString += ProcessOperatorID(path);
            returnString += ProcessPowerState(path);

            // Resolution order: try the configured path first. If it yields no bidirectional
            // state, run the whole pass again once with an empty path. Only when the empty-path
            // pass also fails is the machine reported Off. No counter is read on the failed pass.
            if ((path != string.Empty) && (m_Config.Path.Trim() != string.Empty))
            {
                if (gotoBidirectional)
                {
                    return returnString;
                }
            }

            if (gotoBidirectional)
            {
                return returnString;
            }

            // Reached only on the empty-path pass when no state could be resolved, so Off follows
            // any counter lines that pass produced.
            returnString += m_StateMachine.ChangeState(MachineState.Off, null);
            return returnString;
        }

        /// <summary>
        /// Every counter method below follows the same pattern as this one. A disabled counter adds
        /// nothing. A missing element is reported through its policy and adds nothing. Otherwise
        /// the parsed value goes to the state machine, and a blank result adds nothing.
        /// </summary>
        private string ProcessOperatorID(string path)
        {
            string operatorID;

            if (!m_Config.Counters.EnableOperatorID)
            {
                return string.Empty;
            }

            if (!m_Parser.IsOperatorIDValid(path))
            {
                m_ReportingPolicies.OperatorIDMissing.Apply(
                    delegate() { OnLogError(Resources.OperatorIDMissing); });

                return string.Empty;
            }
            operatorID = m_StateMachine.ChangeOperatorID(m_Parser.GetOperatorID(path));
            if (String.IsNullOrWhiteSpace(operatorID))
            {
                return string.Empty;
            }
            return operatorID + "\r\n";
        }

        /// <summary>
        /// The pallet ID uses the counter pattern, gated by EnablePalletID.
        /// </summary>
        private string ProcessPalletID(string path)
        {
            string palletID;

            if (!m_Config.Counters.EnablePalletID)
            {
                return string.Empty;
            }

            if (!m_Parser.IsPalletIDValid(path))
            {
                m_ReportingPolicies.PalletIDMissing.Apply(
                    delegate() { OnLogError(Resources.PalletIDMissing); });

                return string.Empty;
            }
            palletID = m_StateMachine.ChangePalletID(m_Parser.GetPalletID(path));
            if (String.IsNullOrWhiteSpace(palletID))
            {
                return string.Empty;
            }
            return palletID + "\r\n";
        }

        /// <summary>
        /// Spindle speed is gated by the spindle/feed/rapid settings instead of Counters, but
        /// otherwise follows the same pattern.
        /// </summary>
        private string ProcessSpindleSpeed(string path)
        {
            string spindleSpeed;

            if (!m_Config.SpindleFeedRapidStatus.SpindleEnable)
            {
                return string.Empty;
            }

            if (!m_Parser.IsSpindleSpeedValid(path))
            {
                m_ReportingPolicies.SpindleSpeedMissing.Apply(
                    delegate() { OnLogError(Resources.SpindleSpeedMissing); });

                return string.Empty;
            }
            spindleSpeed = m_StateMachine.ChangeSpindleSpeed(m_Parser.GetSpindleSpeed(path));
            if (String.IsNullOrWhiteSpace(spindleSpeed))
            {
                return string.Empty;
            }
            return spindleSpeed + "\r\n";
        }

        /// <summary>
        /// A missing feed rate is reported through its policy, but the method does not return
        /// there: GetFeedrate's result is still passed to ChangeFeedrate.
        /// </summary>
        private string ProcessFeedRate(string path)
        {
            string feedRate;

            if (!m_Config.SpindleFeedRapidStatus.FeedRateEnable)
            {
                return string.Empty;
            }

            if (!m_Parser.IsFeedrateValid(path))
            {
                m_ReportingPolicies.FeedRateMissing.Apply(
                    delegate() { OnLogError(Resources.FeedRateMissing); });
            }

            feedRate = m_StateMachine.ChangeFeedrate(m_Parser.GetFeedrate(path));

            if (String.IsNullOrWhiteSpace(feedRate))
            {
                return string.Empty;
            }
            return feedRate + "\r\n";
        }

        /// <summary>
        /// As with the feed rate, a missing rapid override is reported and then still passed to
        /// ChangeRapidOverride.
        /// </summary>
        private string ProcessRapidOverride(string path)
        {
            string rapidOverride;

            if (!m_Config.SpindleFeedRapidStatus.RapidOverrideEnable)
            {
                return string.Empty;
            }

            if (!m_Parser.IsRapidOverrideValid(path))
            {
                m_ReportingPolicies.RapidOverrideMissing.Apply(
                    delegate() { OnLogError(Resources.RapidOverrideMissing); });
            }

            rapidOverride = m_StateMachine.ChangeRapidOverride(m_Parser.GetRapidOverride(path));

            if (String.IsNullOrWhiteSpace(rapidOverride))
            {
                return string.Empty;
            }
            return rapidOverride + "\r\n";
        }

        /// <summary>
        /// The feed rate override uses the standard pattern and returns early when the element is
        /// missing.
        /// </summary>
        private string ProcessFeedRateOverride(string path)
        {
            string feedrateOverride;

            if (!m_Config.SpindleFeedRapidStatus.FeedRateOverrideEnable)
            {
                return string.Empty;
            }

            if (!m_Parser.IsFeedrateOverrideValid(path))
            {
                m_ReportingPolicies.FeedRateOverrideMissing.Apply(
                    delegate() { OnLogError(Resources.FeedRateOverrideMissing); });

                return string.Empty;
            }
            feedrateOverride = m_StateMachine.ChangeFeedrateOverride(m_Parser.GetFeedrateOverride(path));
            if (String.IsNullOrWhiteSpace(feedrateOverride))
            {
                return string.Empty;
            }

            return feedrateOverride + "\r\n";
        }

        /// <summary>
        /// The spindle override uses the standard pattern and returns early when the element is
        /// missing.
        /// </summary>
        private string ProcessSpindleOverride(string path)
        {
            string spindleOverride;

            if (!m_Config.SpindleFeedRapidStatus.SpindleOverrideEnable)
            {
                return string.Empty;
            }

            if (!m_Parser.IsSpindleOverrideValid(path))
            {
                m_ReportingPolicies.SpindleOverrideMissing.Apply(
                    delegate() { OnLogError(Resources.SpindleOverrideMissing); });
                return string.Empty;
            }
            spindleOverride = m_StateMachine.ChangeSpindleOverride(m_Parser.GetSpindleOverride(path));

            if (String.IsNullOrWhiteSpace(spindleOverride))
            {
                return string.Empty;
            }
            return spindleOverride + "\r\n";
        }

        /// <summary>
        /// The spindle load uses the standard pattern and returns early when the element is
        /// missing.
        /// </summary>
        private string ProcessSpindleLoad(string path)
        {
            string spindleLoad;

            if (!m_Config.SpindleFeedRapidStatus.SpindleLoadEnable)
            {
                return string.Empty;
            }

            if (!m_Parser.IsSpindleLoadValid(path))
            {
                m_ReportingPolicies.SpindleLoadMissing.Apply(
                    delegate() { OnLogError(Resources.SpindleLoadMissing); });

                return string.Empty;
            }
            spindleLoad = m_StateMachine.ChangeSpindleLoad(m_Parser.GetSpindleLoad(path));

            if (String.IsNullOrWhiteSpace(spindleLoad))
            {
                return string.Empty;
            }
            return spindleLoad + "\r\n";
        }

        /// <summary>
        /// The tool number is gated by EnableToolNumber and passed through ChangeTool.
        /// </summary>
        private string ProcessToolNumber(string path)
        {
            string toolID;

            if (!m_Config.Counters.EnableToolNumber)
            {
                return string.Empty;
            }

            if (!m_Parser.IsToolNumberValid(path))
            {
                m_ReportingPolicies.ToolNumberMissing.Apply(
                    delegate() { OnLogError(Resources.ToolNumberMissing); });

                return string.Empty;
            }
            toolID = m_StateMachine.ChangeTool(m_Parser.GetToolNumber(path));
            if (String.IsNullOrWhiteSpace(toolID))
            {
                return string.Empty;
            }

            return toolID + "\r\n";
        }

        /// <summary>
        /// The power state is the last counter in DetermineResponseState's order.
        /// </summary>
        private string ProcessPowerState(string path)
        {
            string powerState;

            if (!m_Config.Counters.EnablePowerState)
            {
                return string.Empty;
            }

            if (!m_Parser.IsPowerStateValid(path))
            {
                m_ReportingPolicies.PowerStateMissing.Apply(
                    delegate() { OnLogError(Resources.PowerStateMissing); });

                return string.Empty;
            }
            powerState = m_StateMachine.ChangePowerState(m_Parser.GetPowerState(path));
            if (String.IsNullOrWhiteSpace(powerState))
            {
                return string.Empty;
            }

            return powerState + "\r\n";
        }

        /// <summary>
        /// The program number is gated by EnableProgramNumber and passed through ChangeProgram.
        /// </summary>
        private string ProcessProgramNumber(string path)
        {
            string program;

            if (!m_Config.Counters.EnableProgramNumber)
            {
                return string.Empty;
            }

            if (!m_Parser.IsProgramNumberValid(path))
            {
                m_ReportingPolicies.ProgramNumberMissing.Apply(
                    delegate() { OnLogError(Resources.ProgramNumberMissing); });

                return string.Empty;
            }

            program = m_StateMachine.ChangeProgram(m_Parser.GetProgramNumber(path));

            if (String.IsNullOrWhiteSpace(program))
            {
                return string.Empty;
            }
            return program + "\r\n";
        }

        /// <summary>
        /// The line number here is the same value that ProcessState reads for its paused check.
        /// </summary>
        private string ProcessLineNumber(string path)
        {
            string lineIndex;

            if (!m_Config.Counters.EnableLineNumber)
            {
                return string.Empty;
            }

            if (!m_Parser.IsLineValid(path))
            {
                m_ReportingPolicies.LineNumberMissing.Apply(
                    delegate() { OnLogError(Resources.LineMissing); });

                return string.Empty;
            }
            lineIndex = m_StateMachine.ChangeLineNumber(m_Parser.GetLineNumber(path));
            if (String.IsNullOrWhiteSpace(lineIndex))
            {
                return string.Empty;
            }

            return lineIndex + "\r\n";
        }

        /// <summary>
        /// The part count is gated by EnablePartCount and passed through ChangePartCount.
        /// </summary>
        private string ProcessPartCount(string path)
        {
            string partCount;

            if (!m_Config.Counters.EnablePartCount)
            {
                return string.Empty;
            }

            if (!m_Parser.IsPartCountValid(path))
            {
                m_ReportingPolicies.PartCountMissing.Apply(
                    delegate() { OnLogError(Resources.PartCountMissing); });

                return string.Empty;
            }
            partCount = m_StateMachine.ChangePartCount(m_Parser.GetPartCount(path));
            if (String.IsNullOrWhiteSpace(partCount))
            {
                return string.Empty;
            }

            return partCount + "\r\n";
        }

        /// <summary>
        /// The part ID is the first counter in DetermineResponseState's order.
        /// </summary>
        private string ProcessPartID(string path)
        {
            string part;

            if (!m_Config.Counters.EnablePartID)
            {
                return string.Empty;
            }

            if (!m_Parser.IsPartIDValid(path))
            {
                m_ReportingPolicies.PartIDMissing.Apply(
                    delegate() { OnLogError(Resources.PartIDMissing); });

                return string.Empty;
            }

            part = m_StateMachine.ChangePartID(m_Parser.GetPartID(path));

            if (String.IsNullOrWhiteSpace(part))
            {
                return string.Empty;
            }

            return part + "\r\n";
        }

        /// <summary>
        /// Checks the states that override everything else, in priority order: error gives Unknown,
        /// unavailable gives Off, emergency stop gives EmergencyStop, and alarm gives Alarm.
        /// Example: a document that is both unavailable and in alarm gives Off, because
        /// availability is checked first. NoChange means the controller and execution modes decide.
        /// </summary>
        private MachineState GetPartialState(string path)
        {
            if (m_Parser.IsError(path))
            {
                return MachineState.Unknown;
            }

            if (m_Parser.IsAvailableValid(path))
            {
                if (!m_Parser.IsAvailable(path))
                {
                    return MachineState.Off;
                }
            }

            // Unlike the other checks, emergency stop is queried without the path argument.
            if (m_Parser.IsEmergencyStopValid())
            {
                if (m_Parser.IsEmergencyStop())
                {
                    return MachineState.EmergencyStop;
                }
            }

            if (m_Parser.IsAlarmValid(path))
            {
                if (m_Parser.IsAlarm(path))
                {
                    return MachineState.Alarm;
                }
            }

            return MachineState.NoChange;
        }

        /// <summary>
        /// Returns the state output together with whether the state was resolved. False makes
        /// DetermineResponseState retry with the empty path, or report Off when the path was
        /// already empty.
        /// </summary>
        private Tuple<string, bool> ProcessState(string path)
        {
            MachineState isMostlySet = GetPartialState(path);
            //if unknown, disconnect

            if (isMostlySet == MachineState.Unknown)
            {
                // An error response is logged on every poll, without deduplication, and still
                // counts as resolved.
                OnLogError(Resources.ErrorReponseErrorMessage);
                return new Tuple<string, bool>(m_StateMachine.ChangeState(isMostlySet, null), true);
            }

            //if off or emergency stop, don't care what else.  send to bi.
            if ((isMostlySet == MachineState.Off) || (isMostlySet == MachineState.EmergencyStop))
            {
                return new Tuple<string, bool>(m_StateMachine.ChangeState(isMostlySet, null), true);
            }

            //if Alarm
            if (isMostlySet == MachineState.Alarm)
            {
                string alarmCode = m_Parser.GetAlarmCode(path);
                int numObj = 0;
                // TryParse leaves 0 when the code is not numeric, so an alarm code such as "A12"
                // is reported with number 0.
                Int32.TryParse(alarmCode, out numObj);
                string alarmMessage = m_Parser.GetAlarmMessage(path);
                string alarmType = m_Parser.GetAlarmType(path);

                AlarmMessage alarm = new AlarmMessage();
                alarm.Message = alarmMessage;
                alarm.Number = numObj;
                alarm.Type = alarmType;

                return new Tuple<string, bool>(m_StateMachine.ChangeState(MachineState.Alarm, alarm), true);
            }

            ControllerModeEnum controllerMode;

            // When the controller mode is missing, it is assumed to be Auto if
            // ControllerModeMissingEnabled is set; otherwise the state is left unresolved.
            if (m_Parser.IsControllerModeValid(path))
            {
                controllerMode = GetControllerMode(path);
            }
            else if (m_Config.ControllerModeMissingEnabled)
            {
                controllerMode = ControllerModeEnum.Auto;
            }
            else
            {
                m_ReportingPolicies.ControllerModeMissing.Apply(
                    delegate() { OnLogError(Resources.ControllerModeMissingDisableNotSet); });

                return new Tuple<string, bool>(string.Empty, false);
            }

            if (m_Parser.IsExecutionValid(path))
            {
                // When pausing is enabled with a start or end marker configured, an Active
                // execution in Auto, Manual or SemiAuto mode gets the line-unchanged check below
                // before Active is accepted.
                ExecutionModeEnum executionMode = GetExecutionMode(path);
                //if active, go bidrectional
                //if Stopped, goto Bidirectional
                //if Interrupted, goto bidrectional
                //check if we should use LineUnchange Work around.

                if (m_Config.MachineStatus.EnablePaused)

                    if ((!String.IsNullOrWhiteSpace(m_Config.MachineStatus.StartPaused))
                        || (!String.IsNullOrWhiteSpace(m_Config.MachineStatus.EndPaused)))

                        if (executionMode == ExecutionModeEnum.Active)

                            if ((controllerMode == ControllerModeEnum.Auto)
                              || (controllerMode == ControllerModeEnum.Manual)
                              || (controllerMode == ControllerModeEnum.SemiAuto))
                            {
                                //see if line changed.

                                if (m_Parser.IsLineValid(path))
                                {
                                    // The line number is read now and again after a second
                                    // download. The same line in both reads is taken as an
                                    // optional stop.
                                    string originalLine = m_Parser.GetLineNumber(path);
                                    // Blocks the polling thread for half the poll interval; for
                                    // example, a 1000 ms preference waits 500 ms.
                                    Thread.Sleep((int)m_Config.PollTimers.GetPollPreferenceInMilliseconds() / 2);

                                    // This replaces m_Parser, so the counters that
                                    // DetermineResponseState reads afterwards come from this
                                    // second document.
                                    MachineState requestAndLoadState = RequestAndLoadXML();
                                    if (requestAndLoadState == MachineState.Unknown)
                                    {
                                        // A failed second download turns the whole state into
                                        // Unknown.
                                        return new Tuple<string, bool>(m_StateMachine.ChangeState(MachineState.Unknown, null), true);
                                    }

                                    if (!m_Parser.IsLineValid(path))
                                    {
                                        // If the line number vanished from the second document,
                                        // the execution mode read from the first document is
                                        // reported.
                                        return new Tuple<string, bool>(m_StateMachine.ChangeState(executionMode, controllerMode), true);
                                    }

                                    string secondLine = m_Parser.GetLineNumber(path);
                                    if (originalLine == secondLine)
                                    {
                                        // An unchanged line while Active is reported as OptStop
                                        // instead of the execution mode.
                                        return new Tuple<string, bool>(m_StateMachine.ChangeState(MachineState.OptStop, null), true);
                                    }

                                    //if the line has changed, then we shall assume it was active.
                                }
                            }

                // A changed line, or any case that skipped the paused check, reports the parsed
                // execution mode and controller mode.
                return new Tuple<string, bool>(m_StateMachine.ChangeState(executionMode, controllerMode), true);
            }

            //if Execution not valid
            //then unknown, goto non-bidirectional

            if (path == string.Empty)
            {
                // A missing execution element is reported only on the empty-path pass. On the
                // configured-path pass it stays silent so that the retry can decide.
                m_ReportingPolicies.ExecutionModeMissing.Apply(
                    delegate() { OnLogError(Resources.ExecutionMissing); });

                return new Tuple<string, bool>(string.Empty, false); //in these cases, we don't want to disconnect from the device, let it retry in Bi.
            }

            return new Tuple<string, bool>(string.Empty, false);
        }

        /// <summary>
        /// Maps the execution text by checking Ready, then Active, Interrupted and Stopped.
        /// Unrecognised text is logged on every call and treated as Active.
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

            string notFoundtext = m_Parser.GetExecutionTagText(path);
            OnLogError(string.Format(Resources.ExecutionModeFallThroughErrorMessage, notFoundtext));

            return ExecutionModeEnum.Active;
        }

        /// <summary>
        /// Maps the controller mode by checking Auto, then Manual, MDI and SemiAuto. Unrecognised
        /// text is logged on every call and treated as Auto, the same default used when the mode is
        /// missing.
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

            string notFoundtext = m_Parser.GetControllerModeTagText(path);
            OnLogError(string.Format(Resources.ControllerModeFallThroughErrorMessage, notFoundtext));

            return ControllerModeEnum.Auto;

        }
    }
}
#pragma warning restore 1591
