/*
 * Runs a machine connection as a poll-based terminal. Loading settings builds the machine config
 * and picks a protocol object by version. Connecting configures that object, connects it and
 * starts polling, and each poll passes the protocol's output on as a received message. m_Protocol
 * is shared across these steps, and disconnecting only stops polling.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;
using Predator.CNCService.Plugins.Standard_Terminals;
using System.Timers;
using System;

namespace MTConnectComponent
{
    public class MTConnectTerminal : PollBasedTerminal
    {
        /// <summary>
        /// Rebuilt on every settings load, then read by connect and the enterprise check.
        /// </summary>
        private MTConnectMachineConfig m_Configuration;
        /// <summary>
        /// Picked by the configured protocol version, and can be null when that version picks
        /// nothing.
        /// </summary>
        private IProtocolVersion m_Protocol;

        public void OnLogErrorReceived(string outputMessage)
        {
            OnLogError(outputMessage);
        }

        public void OnProtocolReceived(string outputMessage)
        {
            OnMessageReceived(outputMessage);
        }

        void EnterpriseFeatureLogging()
        {
            // Enterprise installs skip the check. Otherwise an enabled tag entry is reported when
            // its index is 11 or more, and an enabled threshold entry is reported at any index.
            if (isEnterprise()) return;
            foreach (TagEntryConfig tagEntry in m_Configuration.TagStatus.Entries)
            {
                if (tagEntry.Index >= 11 && tagEntry.Enabled)
                    OnLogError("Enterprise feature enabled on non-enterprise install: Tag: '{0}' - {1}", tagEntry.Index, tagEntry.Tag);
            }
            foreach (ThresholdTagEntryConfig tagEntry in m_Configuration.ThresholdStatus.Entries)
            {
                if (tagEntry.Enabled)
                    OnLogError("Enterprise feature enabled on non-enterprise install: Threshold: '{0}' - {1}", tagEntry.Index, tagEntry.Tag);
            }
        }

        protected override bool isProtocolResponding()
        {
            if (!m_Protocol.isResponding()) return false;
            return true;
        }

        protected override void ProtocolPoll()
        {
            // With no protocol the poll logs an error and sends no message.
            if (m_Protocol == null)
            {
                OnLogError("Protocol selection not created.");
                return;
            }
            string outputMessage = m_Protocol.Poll();
            OnMessageReceived(outputMessage);
        }

        protected override bool ProtocolConnect()
        {

            // Selection is retried here because settings load stores a null result and still
            // returns true.
            if (m_Protocol == null)
            {
                m_Protocol = ProtocolVersionSelector.SelectProtocolByVersion(m_Configuration.ProtocolVersion);
                if (m_Protocol == null)
                {
                    OnLogError(Resources.ProtocolSelectionInvalidErrorMessage);
                    return false;
                }
            }

            bool result = m_Protocol.SetConfiguration(m_Configuration.GetMachineConfig(), isEnterprise());
            if (!result)
            {
                OnLogError("Error Setting per protocol configuration.");
                return false;
            }
            m_Protocol.SetParentTerminal(this);

            // Polling starts only after the protocol connects, so a failed connect leaves polling
            // off.
            if (!m_Protocol.Connect()) return false;
            StartPolling();
            return true;
        }

        protected override bool ProtocolLoadSettings(DeviceConfig machineConfig)
        {
            m_Configuration = new MTConnectMachineConfig(machineConfig);
            // The protocol is picked again on every load, so a changed version is used by the next
            // connect.
            m_Protocol = ProtocolVersionSelector.SelectProtocolByVersion(m_Configuration.ProtocolVersion);

            PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();

            return true;
        }

        protected override bool ProtocolDisconnect()
        {
            // Only polling stops; the protocol object stays in m_Protocol and is reused by the
            // next connect.
            StopPolling();
            return true;
        }
    }
}
