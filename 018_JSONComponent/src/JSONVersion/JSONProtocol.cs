using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.IO;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;
using Newtonsoft.Json;

// Manual namespace addition:
using Predator.Net;


using Newtonsoft.Json.Linq;

namespace JSONComponent.JSONVersion
{
    /// <summary>
    /// Primary logic for the plugin that uses JSON as the source for acquisition data
    /// </summary>
    public class JSONProtocol : IProtocolVersion
    {
        // The configuration for processing
        private JSONConfiguration m_Configuration;
        // State information for the plugin
        private TagDeviceStateMachine m_TagDeviceMachine = new TagDeviceStateMachine();
        // Downloaded JSON document
        private dynamic m_Doc;
        // Configuration file indicates a valid process for JSON
        private bool m_ValidConnectionInformation;
        // Construct a connection location from.
        private bool m_EnterpriseFlag = false;
        /// <summary>
        /// Set only when the address parses; m_ValidConnectionInformation guards every use of it.
        /// </summary>
        private Uri m_ValidatedConnectionUri;
        /// <summary>
        /// Null when the parent is not a JSONTerminal; every log and state report goes through it.
        /// </summary>
        private JSONTerminal m_ParentTerminal; // Used for logging

        /// <summary>
        /// Reports not responding only in OffState, which is entered when a configured local file
        /// is missing. Read errors still count as responding.
        /// </summary>
        bool IProtocolVersion.isResponding()
        {
            if (m_TagDeviceMachine.StatusState.CurrentState == MachineState.OffState)
            {
                return false;
            }
            return true;
        }

        #region IProtocolVersion Members

        void IProtocolVersion.SetParentTerminal(ITerminal parent)
        {
            m_ParentTerminal = parent as JSONTerminal;
        }

        /// <summary>
        /// Always returns true, even when the address fails to parse, so polling still starts. Each
        /// poll then logs the invalid connection and reports a data read error.
        /// </summary>
        bool IProtocolVersion.Connect()
        {
            // A valid connect should create an HTTP link for checking data
            try
            {
                m_ValidatedConnectionUri = new Uri(m_Configuration.ResourceLocation);
                m_ValidConnectionInformation = true;
            }
            catch (Exception)
            {
                m_ParentTerminal.OnLogError("Error parsing location '{0}'", m_Configuration.ResourceLocation);
            }

            return true;
        }


        /// <summary>
        /// State messages go straight to the parent terminal, so this always returns an empty
        /// string.
        /// </summary>
        string IProtocolVersion.Poll()
        {
            string webContent = string.Empty;

            // Null or empty means nothing was read, and its state has already been reported, so
            // this poll skips parsing.
            webContent = GetWebContentThreeTries();

            if (string.IsNullOrEmpty(webContent))
            {
                return string.Empty;
            }

            if (!LoadJSON(webContent))
            {
                m_ParentTerminal.OnMessageReceived(m_TagDeviceMachine.ChangeStateTo(MachineState.DataReadErrorState));
                return string.Empty;
            }
            // Connected is reported only after the document parses, before tags are evaluated. A
            // tag query that fails does not change this state.
            m_ParentTerminal.OnMessageReceived(m_TagDeviceMachine.ChangeStateTo(MachineState.ConnectedState));


            HandleResponseState();

            return string.Empty;
        }

        bool IProtocolVersion.SetConfiguration(DeviceConfig config, bool enterprise)
        {
            if (config == null)
            {
                return false;
            }

            // Your configuration file indicates if you have enterprise features!
            m_EnterpriseFlag = enterprise;
            // Rebuilds the configuration and state machine together, so tag state indexes stay
            // aligned with the configuration entries.
            m_Configuration = new JSONConfiguration(ref config);

            m_TagDeviceMachine = new TagDeviceStateMachine(ref m_Configuration.ConnectionStatus,
                                                           ref m_Configuration.TagConfiguration,
                                                           ref m_Configuration.ThresholdTagConfiguration);
            // Logs through m_ParentTerminal, so the parent must already be set when configuration
            // is passed in.
            EnterpriseFeatureLogging();
            return true;
        }

        /// <summary>
        /// Warns only; polling still skips these entries without the enterprise licence.
        /// </summary>
        private void EnterpriseFeatureLogging()
        {
            if (m_EnterpriseFlag)
            {
                return;
            }

            // Some entries may exceed the standard limits, ignore them
            foreach (TagEntryConfig tagEntry in m_Configuration.TagConfiguration.Entries)
            {
                // Index 11 and above is flagged here, but polling stops after list positions 0 to
                // 9. Index and list position may be numbered differently.
                if ((tagEntry.Index >= 11) && (tagEntry.Enabled == true))
                {
                    m_ParentTerminal.OnLogError("Enterprise feature enabled on non-enterprise install: Tag: '{0}' - {1}", tagEntry.Index, tagEntry.Tag);
                }
            }

            foreach (ThresholdTagEntryConfig thresholdEntry in m_Configuration.ThresholdTagConfiguration.Entries)
            {
                // Without enterprise every enabled threshold tag is over the limit.
                if (thresholdEntry.Enabled == true)
                {
                    m_ParentTerminal.OnLogError("Enterprise feature enabled on non-enterprise install: Threshold Tag: '{0}' - {1}", thresholdEntry.Index, thresholdEntry.Tag);
                }
            }
        }
        #endregion

        /// <summary>
        /// Convert the given string into a JSON object
        /// </summary>
        /// <param name="webContent">String containing JSON contents. Sourced from url, file, etc.</param>
        /// <returns>True on success, false on failure.</returns>
        private bool LoadJSON(string webContent)
        {
            string errorMessage = string.Empty;
            try
            {
                // Keeps the parsed document dynamic so SelectTokens can be called on whatever
                // token type is returned.
                m_Doc = JsonConvert.DeserializeObject(webContent);
            }
            catch (JsonException ex)
            {
                string internalMessage = string.Empty;
                if (ex.InnerException != null)
                {
                    internalMessage = ex.InnerException.Message;
                }
                errorMessage = string.Format(JSONResource.JSONContentLoadErrorMessage, ex.Message, internalMessage);
                m_ParentTerminal.OnLogError(errorMessage);
                return false;
            }

            // Input such as the JSON literal null parses without error but gives no document.
            if (m_Doc == null)
            {
                errorMessage = string.Format(JSONResource.JSONParseResultsInNullDocumentErrorMessage, webContent);
                m_ParentTerminal.OnLogError(errorMessage);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Downloads the internal JSON document and and process response states for each data tag
        /// </summary>
        private void HandleResponseState()
        {
            // One failed tag must not end the poll, so the whole pass is wrapped and logged.
            try
            {
                DetermineResponseStates();
            }
            catch (Exception ex)
            {
                string internalMessage = string.Empty;
                string errorMessage = string.Empty;

                if (ex.InnerException != null)
                {
                    internalMessage = ex.InnerException.Message;
                }
                errorMessage = string.Format(JSONResource.DetermineResponseErrorMessage, ex.Message, internalMessage);
                m_ParentTerminal.OnLogError(errorMessage);
            }
        }

        /// <summary>
        /// Process the webpage for content.
        /// If the content location was determined to be a file and the file didn't exist, we will mark the state of the plugin
        /// at OffState.
        /// </summary>
        /// <returns>String of extracted data</returns>
        private string GetWebContentThreeTries()
        {
            if (!m_ValidConnectionInformation)
            {
                m_ParentTerminal.OnLogError(JSONResource.InvalidConnectionInformationErrorMessage);
                m_ParentTerminal.OnMessageReceived(m_TagDeviceMachine.ChangeStateTo(MachineState.DataReadErrorState));
                return null;
            }

            // For a file address a missing file means the source is off, not a read error, so it
            // is reported as OffState with no retries.
            if (m_ValidatedConnectionUri.IsFile)
            {
                // If the file doesn't exist, the page is non-functional
                // This will render the protocol as non-functioning
                if (!File.Exists(m_ValidatedConnectionUri.LocalPath))
                {
                    m_ParentTerminal.OnMessageReceived(m_TagDeviceMachine.ChangeStateTo(MachineState.OffState));
                    return string.Empty;
                }
            }

            // Counts failed tries, timeouts included; a timeout moves on to the next try without logging.
            int errorCount = 0;
            for (int i = 0; i < 3; i++)
            {
                try
                {
                    string webContent;
                    // The timeout is set in seconds; 5 gives 5000 ms per request.
                    using (var client = new Predator.Net.WebClient((int)m_Configuration.PollTimers.Timeout * 1000))
                    {
                        // Get the webpage
                        webContent = client.DownloadString(m_ValidatedConnectionUri);
                    }
                    if (webContent == null)
                    {
                        m_ParentTerminal.OnMessageReceived(m_TagDeviceMachine.ChangeStateTo(MachineState.DataReadErrorState));
                        m_ParentTerminal.OnLogError(JSONResource.WebContentWasNullErrorMessage);
                        return string.Empty;
                    }
                    // Blank content is retried. If all 3 tries return blank without an error,
                    // nothing is reported and the state is left as it was.
                    if (webContent.Trim() != string.Empty)
                    {
                        return webContent;
                    }
                }
                catch (WebException ex)
                {
                    if (ex.Status == WebExceptionStatus.Timeout)
                    {
                        // This is when a request took too long, however they are pretty rare.
                        errorCount++;
                        continue;
                    }
                    m_ParentTerminal.OnLogError(ex.Message);
                    errorCount++;
                }
                catch (Exception)
                {
                    errorCount++;
                }

            }
            // Reports a read error when any try failed, even if only one of the three did.
            if (errorCount > 0)
            {
                m_ParentTerminal.OnMessageReceived(m_TagDeviceMachine.ChangeStateTo(MachineState.DataReadErrorState));
            }

            return string.Empty;
        }


        /// <summary>
        /// Gets all of the JPath values (selection of one or more nodes) for each tag configured for the plugin
        /// </summary>
        private void DetermineResponseStates()
        {
            for (int i = 0; i < m_Configuration.TagConfiguration.Entries.Count; i++)
            {
                if (!m_EnterpriseFlag)
                {
                    if (i >= 10)
                    {
                        break;
                    }
                }

                DetermineJPathResponse(i);
            }

            if (!m_EnterpriseFlag)
            {
                return;
            }

            for (int i = 0; i < m_Configuration.ThresholdTagConfiguration.Entries.Count; i++)
            {
                DetermineThresholdResponse(i);
            }
        }


        private void DetermineThresholdResponse(int index)
        {
            // Indexer and ThresholdStates use the same position, so the two lists must stay the
            // same length.
            string jpath = m_Configuration.ThresholdTagConfiguration[(uint)index].Tag;
            if (!m_TagDeviceMachine.ThresholdStates[index].Enabled)
            {
                return;
            }

            try
            {
                // Failures for each threshold are logged on their own so the rest are still
                // processed.
                ProcessThresholdSelectionOfOneOrMoreNodes(jpath, index);
            }
            catch (Exception ex)
            {
                string internalException = string.Empty;
                if (ex.InnerException != null)
                {
                    internalException += ex.InnerException.Message;
                }
                string errorMessage = string.Format("Error requesting threshold path #{0} {1}, {2}, {3}", jpath, index, ex.Message, internalException);
                m_ParentTerminal.OnLogError(errorMessage);
            }
        }


        /// <summary>
        /// Gets a specific JPath value for a given index in the configuration
        /// </summary>
        /// <param name="index">Index to send to the data item state machine for processing the results of a JPath Selection</param>
        private void DetermineJPathResponse(int index)
        {
            // The tag path is read before the enabled check so it is available for the error
            // message.
            string jpath = m_Configuration.TagConfiguration[(uint)index].Tag;

            if (!m_TagDeviceMachine.TagStates[index].Enabled)
            {
                return;
            }

            try
            {
                ProcessSelectionOfOneOrMoreNodes(jpath, index);
            }
            catch (Exception ex)
            {
                string internalException = string.Empty;
                if (ex.InnerException != null)
                {
                    internalException += ex.InnerException.Message;
                }

                string errorMessage = string.Format(JSONResource.NodeProcessingErrorMessage,
                        jpath, m_TagDeviceMachine.TagStates[index].StartTemplate, m_TagDeviceMachine.TagStates[index].ValueToMatch,
                        m_TagDeviceMachine.TagStates[index].EmptyOutputTemplate, index,
                        ex.Message, internalException);
                m_ParentTerminal.OnLogError(errorMessage);
            }
        }

        /// <summary>
        /// Process JPath selection, send the data tag with the results of the processed JPath selection.
        /// </summary>
        /// <param name="jpath">JPath query to perform for the data request.</param>
        /// <param name="index">Event index, positioned in this listing.</param>
        public void ProcessSelectionOfOneOrMoreNodes(string jpath, int index)
        {
            IEnumerable<Newtonsoft.Json.Linq.JToken> nodes;
            try
            {
                // A bad query returns silently, without logging, so a mistyped path just shows no
                // updates.
                nodes = m_Doc.SelectTokens(jpath);
            }
            catch
            {
                // Usually it's a bad selection query for a jpath
                return;
            }

            if (nodes != null)
            {
                foreach (Newtonsoft.Json.Linq.JToken node in nodes)
                {
                    string outputResult;
                    outputResult = m_TagDeviceMachine.ChangeTagStateTo(index, node.ToString());
                    m_ParentTerminal.OnMessageReceived(outputResult);
                    break;
                }
            }
        }

        public void ProcessThresholdSelectionOfOneOrMoreNodes(string jpath, int index)
        {
            IEnumerable<Newtonsoft.Json.Linq.JToken> nodes;
            try
            {
                nodes = m_Doc.SelectTokens(jpath);
            }
            catch
            {
                // Usually it's a bad selection query for a jpath
                return;
            }

            if (nodes != null)
            {
                // Takes the first matching node that parses as a number; nodes that are not
                // numeric are skipped rather than reported as zero.
                foreach (Newtonsoft.Json.Linq.JToken node in nodes)
                {
                    // Convert for processing threshold tags
                    double val = 0;
                    // Uses the current culture, so decimal separators follow the machine's locale.
                    if (double.TryParse(node.ToString(), out val))
                    {
                        string outputResult;
                        outputResult = m_TagDeviceMachine.ChangeThresholdStateTo(index, val);
                        m_ParentTerminal.OnMessageReceived(outputResult);
                        break;
                    }
                }
            }
        }



    }
}
