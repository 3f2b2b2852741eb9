/*
 * Polls a machine by fetching a log from the configured location, parsing it as XML and mapping
 * the result to a state in a DeviceStateMachine. Each transition message is reported through
 * OnMessageReceived. ProtocolLoadSettings creates the config and the state machine, so it must run
 * before polling or the responding check. Connecting and disconnecting only start and stop
 * polling.
 */
using System.Security.Permissions;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.CNCService.Plugins.Standard_Configurations;


namespace CincinnatiLaserComponent
{
    [FileIOPermission(SecurityAction.Demand)]
    public class CincinnatiLaserTerminal : PollBasedTerminal
    {
        private CincinnatiLaserConfig m_Configuration;
        private DeviceStateMachine m_StatusStateMachine;

        /// <summary>
        /// Only CommunicationError counts as not responding; every other state, None included,
        /// counts as responding.
        /// </summary>
        protected override bool isProtocolResponding()
        {
            if (m_StatusStateMachine.StatusState.CurrentState == MachineState.CommunicationError) { return false; }
            return true;
        }

        protected override bool ProtocolConnect()
        {
            StartPolling();
            return true;
        }

        protected override bool ProtocolDisconnect()
        {
            StopPolling();
            return true;
        }

        /// <summary>
        /// The checks give precedence in this order: load failure, XML failure, emergency stop,
        /// cycle, then idle. An emergency stop therefore wins over a running cycle.
        /// </summary>
        protected override void ProtocolPoll()
        {
            // A new loader and parser are made on every poll, so only the state machine carries
            // state between polls.
            var webLogLoader = new CincinnatiLaserLogLoader(this);
            string sanitizedWebLogLoc = AddressSanitizer.Sanitize(m_Configuration.LogLocation);
            var loaderResponse = webLogLoader.GetWebContentThreeTries(sanitizedWebLogLoc, 5);

            // A state other than None in Item1 marks a failed load, and that state is applied as
            // is. Otherwise Item2 holds the content to parse.
            if (loaderResponse.Item1 != MachineState.None)
            {
                string loaderStateMessage = m_StatusStateMachine.StatusState.ChangeStateTo(loaderResponse.Item1);
                OnMessageReceived(loaderStateMessage);
                return;
            }

            var xmlParser = new CincinnatiLaserParser(this);

            if (!xmlParser.LoadXML(loaderResponse.Item2))
            {
                string xmlErrorMessage = m_StatusStateMachine.StatusState.ChangeStateTo(MachineState.XmlParsingError);
                OnMessageReceived(xmlErrorMessage);
                return;
            }

            // After a good load and parse, a machine still in CommunicationError is first moved to
            // None. That emits the reconnection message before the real state is set below.
            if (m_StatusStateMachine.StatusState.CurrentState == MachineState.CommunicationError)
            {
                string connectedMessage = m_StatusStateMachine.StatusState.ChangeStateTo(MachineState.None);
                OnMessageReceived(connectedMessage);
            }

            if (xmlParser.IsEmergencyStop())
            {
                string emergencyStopMessage = m_StatusStateMachine.StatusState.ChangeStateTo(MachineState.EmergencyStop);
                OnMessageReceived(emergencyStopMessage);
                return;
            }

            if (xmlParser.IsCycle())
            {
                string cycleMessage = m_StatusStateMachine.StatusState.ChangeStateTo(MachineState.Cycle);
                OnMessageReceived(cycleMessage);
                return;
            }

            // Neither an emergency stop nor a cycle was found, so the machine is reported idle.
            string standbyMessage = m_StatusStateMachine.StatusState.ChangeStateTo(MachineState.Idle);
            OnMessageReceived(standbyMessage);
            return;
        }

        protected override bool ProtocolLoadSettings(DeviceConfig machineConfig)
        {
            m_Configuration = new CincinnatiLaserConfig(machineConfig);
            m_StatusStateMachine = new DeviceStateMachine();
            m_StatusStateMachine.InitializeStateMachine(ref m_Configuration.MachineStatus, ref m_Configuration.ConnectionStatus);
            m_StatusStateMachine.InitializeCounters(ref m_Configuration.Counters);
            // The poll interval comes from the poll speed section of the freshly loaded config.
            PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();
            return true;
        }

        /// <summary>
        /// Public wrapper over the protected OnLogError, so objects holding this terminal can log
        /// errors.
        /// </summary>
        public void LogErrorMessage(string message)
        {
            OnLogError(message);
        }
    }
}
