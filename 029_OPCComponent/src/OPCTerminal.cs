/*
 * Polls an OPC server once per timer tick. Each poll connects, reads the configured tags and
 * threshold tags, passes every reading through a tag state machine that produces the outgoing
 * message, and then disconnects. ProtocolLoadSettings must run before polling starts, because it
 * builds m_Configuration and replaces the default state machine. ProtocolConnect and
 * ProtocolDisconnect only start and stop the base class's polling. The state machine is shared
 * across polls: connection outcomes move its status, and isProtocolResponding reads that status
 * back. Installs that are not enterprise read only the first ten tag positions and no threshold
 * tags.
 */
using OPCWrap;
using System;
using System.Linq;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;
namespace OPCComponent
{
    public class OPCTerminal : PollBasedTerminal
    {
        private OPCConfig m_Configuration;
        /// <summary>
        /// This default instance lets isProtocolResponding run before settings are loaded.
        /// ProtocolLoadSettings replaces it with one built from the configuration.
        /// </summary>
        private TagDeviceStateMachine m_TagDeviceMachine = new TagDeviceStateMachine();
        public OPCTerminal()
            : base()
        {
        }

        #region Override Methods

        /// <summary>
        /// Reports not responding only while the status is OPCNotFound, which follows a Connect
        /// that returned Failed. Disconnected and Connecting still count as responding.
        /// </summary>
        protected override bool isProtocolResponding()
        {
            if (m_TagDeviceMachine.StatusState.CurrentState == MachineState.OPCNotFound)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// An exception from Connect moves the status to Disconnected, and a Failed result moves it
        /// to OPCNotFound; both end the poll before any read or disconnect. ConnectedOnLastAttempt
        /// reports Connecting and then continues. Any other result reads tags without a status
        /// change.
        /// </summary>
        protected override void ProtocolPoll()
        {
            ConnectResult connectResult;
            try
            {
                connectResult = OPCFunctions.Connect(m_Configuration.ID, m_Configuration.MachineURL);
            }
            catch (Exception)
            {
                string outputMessage = m_TagDeviceMachine.ChangeStateTo(MachineState.Disconnected);
                OnMessageReceived(outputMessage);
                return;
            }

            if(connectResult == ConnectResult.Failed)
            {
                string outputMessage = m_TagDeviceMachine.ChangeStateTo(MachineState.OPCNotFound);
                OnMessageReceived(outputMessage);
                return;
            }

            if (connectResult == ConnectResult.ConnectedOnLastAttempt)
            {
                string outputMessage = m_TagDeviceMachine.ChangeStateTo(MachineState.Connecting);
                OnMessageReceived(outputMessage);
            }

            // Plain tags are read before threshold tags, and each emits its own message.
            ProcessTagRequests();
            ProcessThresholdTagRequests();

            DisconnectResult disconnectResult;
            try
            {
                // A Disconnect exception is logged and ends the poll. Otherwise the result goes to
                // LogDisconnectResults, which stays silent on OK.
                disconnectResult = OPCFunctions.Disconnect(m_Configuration.ID);
            }
            catch (Exception ex)
            {
                string errorFormat = "Error attempting to disconnect from {0}. {1}\r\n";
                OnLogError(errorFormat, m_Configuration.MachineURL, ex.Message);
                return;
            }
            LogDisconnectResults(disconnectResult);
        }

        protected override bool ProtocolLoadSettings(DeviceConfig deviceConfig)
        {
            m_Configuration = new OPCConfig(ref deviceConfig);
            // The poll interval comes from the configured poll timers and is set before the state
            // machine is rebuilt.
            base.PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();
            // The state machine receives refs to the configuration's three sections. The read
            // loops index its TagStates and ThresholdStates with the same position as the
            // configuration entries.
            m_TagDeviceMachine = new TagDeviceStateMachine(ref m_Configuration.ConnectionStatusConfiguration,
                                                           ref m_Configuration.TagConfiguration,
                                                           ref m_Configuration.ThresholdTagConfiguration);
            
            // Runs once per settings load, not per poll, so each skipped entry is reported a
            // single time.
            EnterpriseFeatureLogging();
            return true;
        }

        protected override bool ProtocolConnect()
        {           
            // No connection is opened here; Connect happens inside every ProtocolPoll.
            StartPolling();
            return true;
        }

        protected override bool ProtocolDisconnect()
        {
            StopPolling();
            return true;
        }

        #endregion Override Methods

        #region Helper Methods
        
        /// <summary>
        /// On installs that are not enterprise, logs one error per enabled entry that polling will
        /// ignore. Nothing is disabled; the entries are just reported.
        /// </summary>
        private void EnterpriseFeatureLogging()
        {
            if (isEnterprise())
            {
                return;
            }

            foreach (TagEntryConfig tagConfig in m_Configuration.TagConfiguration.Entries)
            {
                // Index 10 and up, the tags ProcessTagRequests leaves unread.
                if (tagConfig.Index >= 10u && tagConfig.Enabled)
                {
                    string errorFormat = "Enterprise feature enabled on non-enterprise install: Tag: '{0}' - {1}";
                    OnLogError(errorFormat, tagConfig.Index, tagConfig.Tag);
                }
            }

            // Every enabled threshold tag is reported, because ProcessThresholdTagRequests returns
            // at once on these installs.
            foreach (ThresholdTagEntryConfig tagConfig in m_Configuration.ThresholdTagConfiguration.Entries)
            {
                if (tagConfig.Enabled)
                {
                    string errorFormat = "Enterprise feature enabled on non-enterprise install: Threshold Tag: '{0}' - {1}";
                    OnLogError(errorFormat, tagConfig.Index, tagConfig.Tag);
                }
            }
        }
        
        /// <summary>
        /// Walks the tag entries in order, skipping empty tag names and disabled tag states. The
        /// one value variable is reused across iterations and filled by ref on each read.
        /// </summary>
        private void ProcessTagRequests()
        {
            string value = null;
            for (int nIdx = 0; nIdx < m_Configuration.TagConfiguration.Entries.Count; nIdx++) 
            {
                // The limit counts loop positions, so with 15 entries only positions 0 to 9 are
                // read. EnterpriseFeatureLogging tests each entry's Index field instead.
                if (isEnterprise() == false && nIdx >= 10)
                {
                    return;
                }
                if (string.IsNullOrEmpty(m_Configuration.TagConfiguration[(uint)nIdx].Tag))
                {
                    continue;
                }
                if (m_TagDeviceMachine.TagStates[nIdx].Enabled == false)
                {
                    continue;
                }

                ReadTagResult readResult = OPCFunctions.ReadTag(m_Configuration.ID, m_Configuration.TagConfiguration[(uint)nIdx].Tag, ref value);
                // ValueUnchanged is handled like OK, so the state machine still gets the value and
                // a message is emitted. Other results are logged, and the loop moves on to the
                // next tag.
                if (readResult != ReadTagResult.OK && readResult != ReadTagResult.ValueUnchanged)
                {
                    LogReadError(readResult, m_Configuration.MachineURL, m_Configuration.TagConfiguration[(uint)nIdx].Tag);
                    continue;
                }
                
                string outputMessage = m_TagDeviceMachine.ChangeTagStateTo(nIdx, value);
                // A CRLF is appended so each tag message ends its own line.
                OnMessageReceived(outputMessage + "\r\n");
            }
        }

        /// <summary>
        /// Enterprise only. Reads each enabled threshold tag and passes it to the state machine as
        /// a number.
        /// </summary>
        private void ProcessThresholdTagRequests()
        {
            if (isEnterprise() == false)
            {
                return;
            }

            string value = null;
            for (int nIdx = 0; nIdx < m_Configuration.ThresholdTagConfiguration.Entries.Count; nIdx++)
            {
                if (string.IsNullOrEmpty(m_Configuration.ThresholdTagConfiguration[(uint)nIdx].Tag))
                {
                    continue;
                }
                if (m_TagDeviceMachine.ThresholdStates[nIdx].Enabled == false)
                {
                    continue;
                }

                ReadTagResult readResult = OPCFunctions.ReadTag(m_Configuration.ID, m_Configuration.ThresholdTagConfiguration[(uint)nIdx].Tag, ref value);
                if (readResult != ReadTagResult.OK && readResult != ReadTagResult.ValueUnchanged)
                {
                    LogReadError(readResult, m_Configuration.MachineURL, m_Configuration.ThresholdTagConfiguration[(uint)nIdx].Tag);
                    continue;
                }

                double dThresholdValue = 0.00;
                // A reading that does not parse as a double, such as 'ON' or null, is logged and
                // skipped, and the threshold state is left unchanged.
                if (double.TryParse(value, out dThresholdValue) == false)
                {
                    string dataTypeError = String.Format("Error when attempting to process threshold value. Tag {0} has a value of '{1}' which is not a number.",
                                                                m_Configuration.ThresholdTagConfiguration[(uint)nIdx].Tag, value);
                    OnLogError(dataTypeError);
                    continue;
                }

                string outputMessage = m_TagDeviceMachine.ChangeThresholdStateTo(nIdx, dThresholdValue);
                OnMessageReceived(outputMessage + "\r\n");
            }
        }

        /// <summary>
        /// Turns a failed read result into a log line naming the tag and machine URL. Results not
        /// listed here log only the raw enum value, without the tag.
        /// </summary>
        private void LogReadError(ReadTagResult readResult, string machineURL, string tag)
        {
            switch (readResult)
            {
                case ReadTagResult.MachineNotRegistered:
                {
                    string errorFormat = "Attempted to read {0}, from {1}. This machine has not been registered.\r\n";
                    OnLogError(errorFormat, tag, machineURL);
                    break;
                }
                case ReadTagResult.MachineNameEmpty:
                {
                    string errorFormat = "Attempted to read {0}, from {1}. Tag name is empty.\r\n";
                    OnLogError(errorFormat, tag, machineURL);
                    break;
                }
                case ReadTagResult.CannotAddItemToGroup:
                {
                    string errorFormat = "Attempted to read {0}, from {1}. Unable to add item to group.\r\n";
                    OnLogError(errorFormat, tag, machineURL);
                    break;
                }
                case ReadTagResult.CannotReadInitialValue:
                {
                    string errorFormat = "Attempted to read {0}, from {1}. Unable to read initial value.\r\n";
                    OnLogError(errorFormat, tag, machineURL);
                    break;
                }
                case ReadTagResult.BufferSizeExceeded:
                {
                    string errorFormat = "Attempted to read {0}, from {1}. Buffer size exceeded.\r\n";
                    OnLogError(errorFormat, tag, machineURL);
                    break;
                }
                default:
                {
                    string errorFormat = "Unknown error, return connectResult was: {0}";
                    OnLogError(errorFormat, readResult);
                    break;
                }
            }
        }

        /// <summary>
        /// OK logs nothing. Results not listed here log the enum's numeric value alongside the
        /// machine URL.
        /// </summary>
        private void LogDisconnectResults(DisconnectResult disconnectResult)
        {
            switch (disconnectResult)
            {
                case DisconnectResult.OK:
                {
                    break;
                }
                case DisconnectResult.CannotRemoveGroup:
                {
                    string errorFormat = "Error attempting to disconnect from {0}, Error removing group.\r\n";
                    OnLogError(errorFormat, m_Configuration.MachineURL);
                    break;
                }
                case DisconnectResult.ServerNotConnected:
                {
                    string errorFormat = "Error attempting to disconnect from {0}, Server not connected.\r\n";
                    OnLogError(errorFormat, m_Configuration.MachineURL);
                    break;
                }
                case DisconnectResult.MachineNotRegistered:
                {
                    string errorFormat = "Error attempting to disconnect from {0}, This machine has not been registered.\r\n";
                    OnLogError(errorFormat, m_Configuration.MachineURL);
                    break;
                }
                default:
                {
                    string errorFormat = "Error attempting to disconnect from {0}, Unknown error: {1}.\r\n";
                    OnLogError(errorFormat, m_Configuration.MachineURL, (uint)disconnectResult);
                    break;
                }
            }
        }
        #endregion Helper Methods
    }
}
