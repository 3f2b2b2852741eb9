/*
 * Turns MDC3G coil reads into host messages. ProtocolLoadSettings must run before polling: it sets
 * the poll interval, the error texts and one HighLowStateMachine per configured coil. ProtocolPoll
 * pairs read coil i with machine i. ProtocolConnect and ProtocolDisconnect only start and stop the
 * base class polling. Device trace and error events are forwarded to the host logs.
 */
using System;
using System.Collections.Generic;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.CNCService.Plugins.State_Machines;
using PredatorMDC3GComponent.Configuration;

namespace PredatorMDC3GComponent
{
    /// <summary>
    /// Poll-based terminal for an MDC3G: each poll connects, reads the 25 coils, sends the start or end text of each
    /// enabled coil that changed, and disconnects. A failed connect or read sends the error response text.
    /// </summary>
    public class MDC3GTerminal : PollBasedTerminal
    {
        private MDC3GConfiguration m_Configuration;
        private readonly Device m_Device = new Device();
        private readonly StatusStateMachine m_Status = new StatusStateMachine();
        private readonly List<HighLowStateMachine> m_Coils = new List<HighLowStateMachine>();

        public MDC3GTerminal()
        {
            m_Device.UnderlyingTraceError += (sender, e) => OnLogTrace(e.Message);
            m_Device.UnderlyingLogError += (sender, e) => OnLogError(e.Message);
        }

        protected override bool isProtocolResponding()
        {
            // Only the Error state, set by a failed poll, makes the protocol report not
            // responding.
            return m_Status.CurrentState != MachineState.Error;
        }

        protected override void ProtocolPoll()
        {
            // Stays empty when the connect fails, so a failed connect and an empty read both take
            // the error path below.
            List<bool> coils = new List<bool>();
            if (m_Device.Connect(m_Configuration.MachineURL, m_Configuration.Port, m_Configuration.PollTimers.Timeout))
            {
                coils = m_Device.ReadCoils();
                // Each poll opens and closes its own connection, and disconnects only after a
                // successful connect.
                m_Device.Disconnect();
            }

            if (coils.Count == 0)
            {
                OnMessageReceived(m_Status.ChangeStateTo(MachineState.Error));
                m_Coils.ForEach(coil => coil.Reset());
                return;
            }

            // A successful read moves the status machine to Connected before any coil change is
            // sent.
            OnMessageReceived(m_Status.ChangeStateTo(MachineState.Connected));
            for (int i = 0; i < m_Coils.Count; i++)
            {
                if (m_Coils[i].ShouldBeProcessed)
                    OnMessageReceived(m_Coils[i].ChangeStateTo(coils[i]));
            }
        }

        protected override bool ProtocolLoadSettings(DeviceConfig deviceConfig)
        {
            m_Configuration = new MDC3GConfiguration(ref deviceConfig);
            PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();

            ConnectionStatusConfig status = m_Configuration.ConnectionStatusConfiguration;
            // When the error response is disabled, empty text is stored for both entering and
            // leaving Error.
            m_Status.StateStartResponses[MachineState.Error] = status.EnableErrorResponse ? status.StartErrorResponse : String.Empty;
            m_Status.StateEndResponses[MachineState.Error] = status.EnableErrorResponse ? status.EndErrorResponse : String.Empty;

            // Cleared first so that reloading settings replaces the coil list instead of appending
            // to it.
            m_Coils.Clear();
            foreach (InputCoilConfiguration coil in m_Configuration.InputCoilConfig)
                m_Coils.Add(new HighLowStateMachine { HighTemplate = coil.Start, LowTemplate = coil.End, Enabled = coil.Enabled });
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
    }
}
