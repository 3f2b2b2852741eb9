/*
 * Connects a poll-based terminal to a JSON protocol object. Loading settings passes the device
 * config and the enterprise flag to the protocol. Connecting asks the protocol to connect and then
 * starts the poll timer. Each poll forwards any non-blank text the protocol returns as a received
 * message. ProtocolLoadSettings has to run before ProtocolConnect, because connect reads
 * m_Configuration, which stays null until settings load.
 */
using System;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Terminals;
// Manual namespace addition:
using JSONComponent.JSONVersion;

namespace JSONComponent
{
    public class JSONTerminal : PollBasedTerminal
    {
        // Underlying protocol used by this version of json
        private IProtocolVersion m_Protocol = new JSONProtocol();
        private DeviceConfig m_Configuration = null;

        /// <summary>
        /// The `new` modifier hides the base method with a public one, so the protocol can log
        /// errors through its parent terminal.
        /// </summary>
        public new void OnLogError(string outputMessage, params object[] arg0)
        {
            base.OnLogError(outputMessage, arg0);
        }

        /// <summary>
        /// Public for the same reason as OnLogError: the protocol reports state-machine output
        /// through this.
        /// </summary>
        public new void OnMessageReceived(string message, params object[] arg0)
        {
            base.OnMessageReceived(message, arg0);
        }

        protected override bool isProtocolResponding()
        {
            if (!m_Protocol.isResponding())
            {
                return false;
            }
            return true;
        }

        protected override void ProtocolPoll()
        {
            string message = m_Protocol.Poll();
            // Whitespace-only results count as "nothing to report" and are not forwarded.
            if (message.Trim() != string.Empty)
            {
                OnMessageReceived(message);
            }
        }

        protected override bool ProtocolConnect()
        {
            if (m_Protocol == null)
            {
                return false;
            }

            // The parent is set again here so a protocol that skipped settings loading still has a
            // terminal to log to.
            m_Protocol.SetParentTerminal(this);

            if (!m_Protocol.Connect())
            {
                // Hard failure, the protocol could not connect
                return false;
            }
            // PollSpeed is in seconds (5 gives 5000 ms). This overwrites the value set during
            // settings loading, so the default here is the one in effect after connecting.
            PollTimeoutInMilliSeconds = m_Configuration.GetUInt("PollSpeed", 30u) * 1000u;
            StartPolling();

            return true;
        }

        protected override bool ProtocolDisconnect()
        {
            StopPolling();
            return true;
        }

        protected override bool ProtocolLoadSettings(DeviceConfig machineConfig)
        {
            if (machineConfig == null)
            {
                return false;
            }

            if (!ValidateConfiguration(machineConfig))
            {
                return false;
            }
            m_Configuration = machineConfig;

            this.PollTimeoutInMilliSeconds = m_Configuration.GetUInt("PollSpeed", 60u) * 1000u;
            m_Protocol.SetParentTerminal(this);
            // The protocol's success decides whether loading the settings succeeded.
            return m_Protocol.SetConfiguration(machineConfig, isEnterprise());
        }

        private static bool ValidateConfiguration(DeviceConfig machineConfig)
        {
            if (machineConfig == null)
            {
                return false;
            }
            return true;
        }
    }
}
