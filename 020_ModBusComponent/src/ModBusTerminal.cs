/*
 * Polls a Modbus device over IP and turns the values it reads into state-change messages for the
 * CNC service. Loading settings builds the configuration, the IPDevice and the per-entry state
 * machines. Connecting and disconnecting only start and stop the base-class polling. Each poll
 * opens a fresh connection, then reads coils, discrete inputs, input registers, holding registers
 * and the two threshold register groups, in that order. Each value passes through its state
 * machine, the returned text goes out through OnMessageReceived, and the connection is closed
 * again. A connect that fails or throws moves the status machine to Disconnected or Error and
 * resets every group; on a non-enterprise install each group is cut to its first ten entries.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using ModBusComponent.Configuration;
using ModBusComponent.Device;
using Predator.CNCService.Plugins.Standard_Terminals;
using Modbus;
using Predator.GUI;
using Predator.Policies;

namespace ModBusComponent
{
    /// <summary>
    /// ProtocolPoll and the Process methods read m_Configuration and m_Device. Both stay null until
    /// ProtocolLoadSettings runs, so settings must be loaded before polling starts.
    /// </summary>
    public class ModBusTerminal : PollBasedTerminal
    {
        /// <summary>
        /// Built from the DeviceConfig in ProtocolLoadSettings. It supplies the connection values,
        /// the poll timers and the six entry groups. Each group's positions line up with the
        /// matching state machine list in m_StateMachine.
        /// </summary>
        private ModBusConfig m_Configuration;
        /// <summary>
        /// Replaced with a new IPDevice each time settings load. It is connected at the start of
        /// every poll and disconnected at the end, rather than kept open between polls.
        /// </summary>
        private IModBusDevice m_Device;
        /// <summary>
        /// Created once with the terminal and kept across setting reloads. Its Status machine
        /// tracks the connection state, and it holds one list of per-entry machines for each of the
        /// six groups.
        /// </summary>
        private readonly ModbusStateMachine m_StateMachine = new ModbusStateMachine();
        /// <summary>
        /// Counter created with 1 that gates the UnitID report in ProtocolPoll. The report goes
        /// through Apply on every poll instead of being logged directly.
        /// </summary>
        private readonly DoOnlyCount m_UnitIdReport = new DoOnlyCount(1);
        /// <summary>
        /// Counter created with 1 that gates the odd-addressing trace in ProtocolPoll, in the same
        /// way as m_UnitIdReport.
        /// </summary>
        private readonly DoOnlyCount m_OddAddressingReport = new DoOnlyCount(1);

        /// <summary>
        /// All setup is left to ProtocolLoadSettings; until it runs, only the readonly fields are
        /// set.
        /// </summary>
        public ModBusTerminal()
        {
        }

        /// <summary>
        /// Only Terminal_Disconnected counts as not responding. Terminal_Error and every other
        /// state return true, so a poll whose connect threw still leaves the terminal reported as
        /// responding.
        /// </summary>
        protected override bool isProtocolResponding()
        {
            if (m_StateMachine.Status.CurrentState == MachineState.Terminal_Disconnected)
                return false;

            return true;
        }

        /// <summary>
        /// Runs one full connect, read and disconnect cycle; nothing stays open between polls. Each
        /// Process method catches errors per entry, so one bad address does not stop the rest of
        /// its group or the later groups.
        /// </summary>
        protected override void ProtocolPoll()
        {
            string resultingText;
            var status = false;
            
            // The UnitID check sits inside the delegate. Apply is therefore reached on every poll
            // whether or not a UnitID is configured.
            m_UnitIdReport.Apply(
                delegate
                {
                    if (!m_Configuration.HasUnitID) return;
                    OnLogError("Connection has a UnitID of '{0}'", m_Configuration.UnitID);
                });

            try
            {
                // Only the trace message is gated by m_OddAddressingReport. The odd-addressing
                // flag itself is passed to Connect on every poll below.
                if (m_Configuration.HasOddAddressing)
                {
                    m_OddAddressingReport.Apply(
                        delegate { OnLogTrace($"Odd addressing is enabled"); });
                }
                
                // The Connect overload is chosen by whether a UnitID is configured, so the device
                // only receives a unit ID when the configuration has one. Both overloads take the
                // poll timeout as the connection timeout.
                if (!m_Configuration.HasUnitID)
                    status = m_Device.Connect(m_Configuration.MachineURL, m_Configuration.Port, m_Configuration.PollTimers.Timeout, m_Configuration.HasOddAddressing);
                else
                    status = m_Device.Connect(m_Configuration.MachineURL, m_Configuration.Port, m_Configuration.PollTimers.Timeout, m_Configuration.HasOddAddressing, m_Configuration.UnitID);
            }
            catch (Exception)
            {
                // A connect that throws is treated as Terminal_Error, kept apart from a clean
                // false return. The text returned by the state change is forwarded as a message.
                resultingText = m_StateMachine.Status.ChangeStateTo(MachineState.Terminal_Error);
                OnMessageReceived(resultingText);

                // All six groups are reset before returning. No reads and no Disconnect call
                // follow on this poll, and the next poll tries to connect again from the start.
                m_StateMachine.ResetCoils();
                m_StateMachine.ResetInputs();
                m_StateMachine.ResetHoldingRegisters();
                m_StateMachine.ResetInputRegisters();
                m_StateMachine.ResetThresholdHoldingRegisters();
                m_StateMachine.ResetThresholdInputRegisters();
                return;
            }

            // Connect returned false without throwing. The status moves to Terminal_Disconnected,
            // which isProtocolResponding reports as not responding, and the same six resets run
            // before returning.
            if (!status)
            {
                resultingText = m_StateMachine.Status.ChangeStateTo(MachineState.Terminal_Disconnected);
                OnMessageReceived(resultingText);

                m_StateMachine.ResetCoils();
                m_StateMachine.ResetInputs();
                m_StateMachine.ResetHoldingRegisters();
                m_StateMachine.ResetInputRegisters();
                m_StateMachine.ResetThresholdHoldingRegisters();
                m_StateMachine.ResetThresholdInputRegisters();
                return;
            }

            // The Disconnected and Terminal_Error states are moved back to Default after a
            // successful connect.
            if (m_StateMachine.Status.CurrentState == MachineState.Terminal_Disconnected ||
                m_StateMachine.Status.CurrentState == MachineState.Terminal_Error)
            {
                // Only this recovery path changes Status on success. Any other current state is
                // left as it is and the reads go ahead.
                resultingText = m_StateMachine.Status.ChangeStateTo(MachineState.Default);
                OnMessageReceived(resultingText);
            }

            // Groups are read in this fixed order, so within one poll every coil message is sent
            // before any input message, and so on down to the threshold holding registers.
            ProcessCoils();
            ProcessInputs();
            ProcessInputRegisters();
            ProcessHoldingRegisters();
            ProcessThresholdInputRegisters();
            ProcessThresholdHoldingRegisters();

            try
            {
                // Disconnect runs after every successful connect and read pass. A failure here is
                // only logged with the machine URL; it does not change the status machine or the
                // values already read.
                m_Device.Disconnect();
            }
            catch (Exception e)
            {
                // The message ends with a carriage return and line feed, and gets the exception
                // message but not the stack trace.
                OnLogError("Error attempting to disconnect from {0}. {1}\r\n", m_Configuration.MachineURL, e.Message);
            }
        }

        /// <summary>
        /// Order matters: the configuration is built first, then the device, then the state
        /// machines from that configuration, and finally the enterprise check, each step reading
        /// what the earlier one set. It always returns true; exceptions from these steps are not
        /// caught here.
        /// </summary>
        protected override bool ProtocolLoadSettings(DeviceConfig deviceConfig)
        {
            m_Configuration = new ModBusConfig(ref deviceConfig);
            m_Device = new IPDevice();
            // Forwards the device's own trace and error events to this terminal's logs. The
            // handlers are attached to the freshly created device, so a reload does not attach
            // them twice to the same object.
            m_Device.UnderlyingTraceError += (sender, e) => OnLogTrace(e.Message);
            m_Device.UnderlyingLogError += (sender, e) => OnLogError(e.Message);

            // The poll interval comes from the configured poll preference, converted to
            // milliseconds by PollTimers.
            PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();
            // Called after m_Configuration is assigned, because it is handed the new
            // configuration. The Process methods later pair each state machine list position with
            // the configuration entry at the same position.
            m_StateMachine.LoadStateMachines(ref m_Configuration);
            // Runs last because it walks the entry groups of the configuration just built; it only
            // logs and changes no state.
            EnterpriseFeatureLogging();
            return true;
        }

        /// <summary>
        /// Only starts the base-class polling and reports success. The network connection itself is
        /// opened inside each ProtocolPoll, so a bad address shows up as Terminal_Disconnected or
        /// Terminal_Error rather than as a false return here.
        /// </summary>
        protected override bool ProtocolConnect()
        {
            StartPolling();
            return true;
        }

        /// <summary>
        /// Stops polling and reports success. No connection is kept open between polls, because
        /// ProtocolPoll disconnects at the end of each cycle.
        /// </summary>
        protected override bool ProtocolDisconnect()
        {
            StopPolling();
            return true;
        }

        /// <summary>
        /// Logs each enabled entry whose Index passes the threshold on a non-enterprise install;
        /// enterprise installs return at once. The logged number is the entry's one-based Index; for
        /// example, the eleventh entry is logged as '11'.
        /// </summary>
        private void EnterpriseFeatureLogging()
        {
            if (isEnterprise()) return;

            // With Index one-based, Index 11 is zero-based position 10, the first position the
            // Process methods skip when not enterprise. Each group below uses the same test, so
            // every entry logged here is one that polling will not read.
            foreach (var cfg in m_Configuration.Coils.Entries)
            {
                if ((cfg.Index >= 11u) && cfg.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Coil: '{0}' - {1}", cfg.Index, cfg.Address);
                }
            }

            foreach (var cfg in m_Configuration.Inputs.Entries)
            {
                if ((cfg.Index >= 11u) && cfg.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Input: '{0}' - {1}", cfg.Index, cfg.Address);
                }
            }

            foreach (var cfg in m_Configuration.InputRegisters.Entries)
            {
                if ((cfg.Index >= 11u) && cfg.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Input Register: '{0}' - {1}", cfg.Index, cfg.Address);
                }
            }

            foreach (var cfg in m_Configuration.HoldingRegisters.Entries)
            {
                if ((cfg.Index >= 11u) && cfg.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Holding Register: '{0}' - {1}", cfg.Index, cfg.Address);
                }
            }

            foreach (var cfg in m_Configuration.ThresholdInputRegisters.Entries)
            {
                if ((cfg.Index >= 11u) && cfg.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Threshold Input Register: '{0}' - {1}", cfg.Index, cfg.Address);
                }
            }

            foreach (var cfg in m_Configuration.ThresholdHoldingRegisters.Entries)
            {
                if ((cfg.Index >= 11u) && cfg.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Threshold Holding Register: '{0}' - {1}", cfg.Index, cfg.Address);
                }
            }
        }

        /// <summary>
        /// Walks the input state machines by position. Entries whose ShouldBeProcessed is false are
        /// skipped. On a non-enterprise install the loop stops at position 10, so at most positions
        /// 0 to 9 are read.
        /// </summary>
        private void ProcessInputs()
        {
            for (var index = 0; index < m_StateMachine.Inputs.Count; index++)
            {
                // Returns rather than continues, so every later entry is skipped as well: for 15
                // inputs, positions 10 to 14 are never read. isEnterprise is checked again on each
                // pass through the loop.
                if (!isEnterprise() && (index >= 10))
                {
                    return;
                }

                if (!m_StateMachine.Inputs[index].ShouldBeProcessed)
                {
                    continue;
                }

                // The configuration is indexed with the same position as the state machine,
                // converted to uint. The address is narrowed to ushort for the device call.
                var address = (ushort)m_Configuration.Inputs[(uint)index].Address;

                try
                {
                    bool? result;
                    result = null;
                    // A null result means the device returned no value. The entry keeps its
                    // current state and no message is sent for it on this poll.
                    result = m_Device.ReadInput(address);

                    if (result == null)
                    {
                        continue;
                    }

                    // The cast is safe because null was ruled out just above. The text returned by
                    // the state change is what gets sent.
                    var resultText = m_StateMachine.Inputs[index].ChangeStateTo((bool)result);
                    OnMessageReceived(resultText);
                }
                catch (Exception ex)
                {
                    // Errors are logged with the one-based entry number, so position 0 appears as
                    // input #1, and the loop moves on to the next input.
                    OnLogError("Error trying to read from input #{0} address '{1}', Error Message: {2}", index + 1, address, ex.Message);
                }
            }
        }

        /// <summary>
        /// Same flow as ProcessInputs, using ReadCoil and the coil state machines, with the same
        /// ten-entry cut-off and the same null and error handling.
        /// </summary>
        private void ProcessCoils()
        {
            for (var index = 0; index < m_StateMachine.Coils.Count; index++)
            {
                if (!isEnterprise() && (index >= 10))
                {
                    return;
                }

                if (!m_StateMachine.Coils[index].ShouldBeProcessed)
                {
                    continue;
                }

                var address = (ushort)m_Configuration.Coils[(uint)index].Address;

                try
                {
                    bool? result;
                    result = null;
                    result = m_Device.ReadCoil(address);

                    if (result == null)
                    {
                        continue;
                    }

                    var resultText = m_StateMachine.Coils[index].ChangeStateTo((bool) result);
                    OnMessageReceived(resultText);
                }
                catch (Exception ex)
                {
                    // The coil number is one-based here too; the address is shown as the narrowed
                    // ushort sent to the device.
                    OnLogError("Error trying to read from coil #{0} address '{1}', Error Message: {2}", index + 1, address, ex.Message);
                }
            }
        }

        /// <summary>
        /// Shared by the holding and input register groups: requestType selects which Modbus table
        /// the device reads, and each entry's ReadType picks how the registers are decoded.
        /// stateMachines and configEntry are paired by position, so both lists must hold the same
        /// entries in the same order.
        /// </summary>
        private void ProcessRegisters(IList<ProgramPartLineStyleStateMachine> stateMachines, IList<ModBusEntryConfig> configEntry, ModBusRequestType requestType)
        {
            for (int index = 0; index < stateMachines.Count; index++)
            {
                if (!isEnterprise() && (index >= 10))
                {
                    return;
                }

                string resultText = string.Empty;

                if (!stateMachines[index].ShouldBeProcessed)
                {
                    continue;
                }

                var address = (ushort)configEntry[index].Address;

                try
                {
                    // ReadType values without a case here drop out of the switch with no read and
                    // no message.
                    switch(configEntry[index].ReadType)
                    {
                        case ModBusComponent.Configuration.ReadType.C_String_HL:
                        {
                            // String reads go to the state machine as raw text, and that same text
                            // is the value given to ScaledValue.
                            var result = m_Device.ReadStringHL(address, requestType);

                            if (result != null)
                            {
                                resultText = stateMachines[index].ChangeStateTo(result);
                                // ScaledValue gets the message produced by the state change
                                // together with the raw value text, and its result replaces the
                                // message.
                                resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, result);

                                OnMessageReceived(resultText);
                            }
                            break;
                        }
                        case ModBusComponent.Configuration.ReadType.C_String_LH:
                        {
                            var result = m_Device.ReadStringLH(address, requestType);

                            if (result != null)
                            {
                                resultText = stateMachines[index].ChangeStateTo(result);
                                resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, result);

                                OnMessageReceived(resultText);
                            }
                            break;
                        }
                        case ModBusComponent.Configuration.ReadType.Double_HL:
                        {
                            var result = m_Device.ReadDoubleHL(address, requestType);

                            if (result != null)
                            {
                                // string.Format uses the current culture, so the decimal separator
                                // in the value text follows the machine's culture settings.
                                var resultString = string.Format("{0}", result);

                                resultText = stateMachines[index].ChangeStateTo(resultString);
                                resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                OnMessageReceived(resultText);
                            }
                            break;
                        }
                        case ModBusComponent.Configuration.ReadType.Double_LH:
                        {
                            var result = m_Device.ReadDoubleLH(address, requestType);

                            if (result != null)
                            {
                                var resultString = string.Format("{0}", result);

                                resultText = stateMachines[index].ChangeStateTo(resultString);
                                resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                OnMessageReceived(resultText);
                            }
                            break;
                        }
                        case ModBusComponent.Configuration.ReadType.Double_Word:
                            {
                                // Double_Word reports success through result.Success instead of a
                                // null check. It exposes the combined Value plus the High1, Low1,
                                // High2, Low2, High and Low parts.
                                var result = m_Device.ReadDoubleWord(address, requestType);

                                if (result.Success)
                                {
                                    var resultString = string.Format("{0}", result.Value);
                                    resultText = stateMachines[index].ChangeStateTo(resultString);

                                    var high1String = $"{result.High1}";
                                    var low1String = $"{result.Low1}";

                                    var high2String = $"{result.High2}";
                                    var low2String = $"{result.Low2}";

                                    var highString = $"{result.High}";
                                    var lowString = $"{result.Low}";

                                    // Suffixed placeholders are replaced before the bare ones. If
                                    // \High went first, a template holding \High1 with High = 5
                                    // would become 51, and \High1 would never be matched.
                                    resultText = resultText.Replace("\\High1", high1String);
                                    resultText = resultText.Replace("\\Low1", low1String);

                                    resultText = resultText.Replace("\\High2", high2String);
                                    resultText = resultText.Replace("\\Low2", low2String);

                                    resultText = resultText.Replace("\\High", highString);
                                    resultText = resultText.Replace("\\Low", lowString);

                                    // The scaled placeholders follow the same suffixed-first
                                    // order, each given the string of its matching part.
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, high1String, "ScaledHigh1");
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, low1String, "ScaledLow1");

                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, high2String, "ScaledHigh2");
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, low2String, "ScaledLow2");

                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, highString, "ScaledHigh");
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, lowString, "ScaledLow");

                                    OnMessageReceived(resultText);
                                }
                            }
                            break;
                        case ModBusComponent.Configuration.ReadType.Float_HL:
                        {
                            var result = m_Device.ReadFloatHL(address, requestType);

                            if (result != null)
                            {
                                var resultString = string.Format("{0}", result);

                                resultText = stateMachines[index].ChangeStateTo(resultString);
                                resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                OnMessageReceived(resultText);
                            }
                            break;
                        }
                        case ModBusComponent.Configuration.ReadType.Float_LH:
                        {
                            var result = m_Device.ReadFloatLH(address, requestType);

                            if (result != null)
                            {
                                var resultString = string.Format("{0}", result);

                                resultText = stateMachines[index].ChangeStateTo(resultString);
                                resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                OnMessageReceived(resultText);
                            }
                            break;
                        }
                        case ModBusComponent.Configuration.ReadType.Float_HL_Reverse:
                        {
                            // The reverse float variants use their own device calls. After the
                            // read they are handled like the other float cases: formatted, run
                            // through the state change, then scaled.
                            var result = m_Device.ReadFloatHLReverse(address, requestType);

                            if (result != null)
                            {
                                var resultString = string.Format("{0}", result);

                                resultText = stateMachines[index].ChangeStateTo(resultString);
                                resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                OnMessageReceived(resultText);
                            }
                            break;
                        }
                        case ModBusComponent.Configuration.ReadType.Float_LH_Reverse:
                        {
                            var result = m_Device.ReadFloatLHReverse(address, requestType);

                            if (result != null)
                            {
                                var resultString = string.Format("{0}", result);

                                resultText = stateMachines[index].ChangeStateTo(resultString);
                                resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                OnMessageReceived(resultText);
                            }
                            break;
                        }
                        case ModBusComponent.Configuration.ReadType.High_Byte:
                        {
                           // Byte reads are formatted and handled the same way as the float and
                           // double cases.
                           var result = m_Device.ReadHighByte(address, requestType);

                            if (result != null)
                            {
                                var resultString = string.Format("{0}", result);

                                resultText = stateMachines[index].ChangeStateTo(resultString);
                                resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                OnMessageReceived(resultText);
                            }
                            break;
                        }
                        case ModBusComponent.Configuration.ReadType.Low_Byte:
                        {
                            var result = m_Device.ReadLowByte(address, requestType);

                            if (result != null)
                            {
                               var resultString = string.Format("{0}", result);

                                resultText = stateMachines[index].ChangeStateTo(resultString);
                                resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                OnMessageReceived(resultText);
                            }
                            break;
                        }
                        case ModBusComponent.Configuration.ReadType.Word:
                            {
                                // Word exposes a Value plus High and Low parts. After the two bare
                                // placeholders are replaced, ScaledValue is applied with the whole
                                // value, then the High and Low scaled replacements follow.
                                var result = m_Device.ReadWord(address, requestType);

                                if (result.Success)
                                {
                                    var resultString = string.Format("{0}", result.Value);
                                    resultText = stateMachines[index].ChangeStateTo(resultString);

                                    var highString = $"{result.High}";
                                    var lowString = $"{result.Low}";

                                    resultText = resultText.Replace("\\High", highString);
                                    resultText = resultText.Replace("\\Low", lowString);
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, highString, "ScaledHigh");
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, lowString, "ScaledLow");

                                    OnMessageReceived(resultText);
                                }
                            }
                            break;
                    }
                }
                catch (Exception ex)
                {
                    // Only the holding and input register request types produce a log line. For
                    // any other request type the exception ends here without being logged.
                    if (requestType == ModBusRequestType.HoldingRegister)
                    {
                        OnLogError("Error trying to read from holding register #{0} address '{1}', Error Message: {2}", index + 1, address, ex.Message);
                    }
                    if (requestType == ModBusRequestType.InputRegister)
                    {
                        OnLogError("Error trying to read from input register #{0} address '{1}', Error Message: {2}", index + 1, address, ex.Message);
                    }
                }
            }
        }

        /// <summary>
        /// Reads the holding register table through the shared register path.
        /// </summary>
        private void ProcessHoldingRegisters()
        {
            ProcessRegisters(m_StateMachine.HoldingRegisters, m_Configuration.HoldingRegisters.Entries, ModBusRequestType.HoldingRegister);
        }

        /// <summary>
        /// Reads the input register table through the shared register path.
        /// </summary>
        private void ProcessInputRegisters()
        {
            ProcessRegisters(m_StateMachine.InputRegisters, m_Configuration.InputRegisters.Entries, ModBusRequestType.InputRegister);
        }

        /// <summary>
        /// Threshold counterpart of ProcessRegisters. It has the same position pairing, ten-entry
        /// cut-off and ReadType dispatch, but each value reaches the state machine as a double, so
        /// text reads must parse as a number first.
        /// </summary>
        private void ProcessThresholdRegisters(IList<SpindleFeedStyleStateMachine> stateMachines, IList<ModBusThresholdEntryConfig> configEntry, ModBusRequestType requestType)
        {
            for (int index = 0; index < stateMachines.Count; index++)
            {
                if (!isEnterprise() && (index >= 10))
                {
                    return;
                }

                string resultText = string.Empty;

                if (!stateMachines[index].ShouldBeProcessed)
                {
                    continue;
                }

                var address = (ushort)configEntry[index].Address;

                try
                {
                    switch (configEntry[index].ReadType)
                    {
                        case ModBusComponent.Configuration.ReadType.C_String_HL:
                            {
                                var result = m_Device.ReadStringHL(address, requestType);

                                if (result != null)
                                {
                                    double valueDouble;
                                    // double.TryParse uses the current culture. Text that fails to
                                    // parse is traced with its one-based index, and the entry's
                                    // state is not changed on this poll.
                                    if (!double.TryParse(result, out valueDouble))
                                    {
                                        OnLogTrace("Attempted to convert text to double for Threshold Holding Register read index '{0}' but the text '{1}' could not be converted to a double.", index + 1, result);
                                    }
                                    else
                                    {
                                        resultText = stateMachines[index].ChangeStateTo(valueDouble);
                                        // The raw text, not the parsed double, is what ScaledValue
                                        // receives, so the value keeps the form the device sent.
                                        resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, result);

                                        OnMessageReceived(resultText);
                                    }
                                }
                                break;
                            }
                        case ModBusComponent.Configuration.ReadType.C_String_LH:
                            {
                                var result = m_Device.ReadStringLH(address, requestType);

                                if (result != null)
                                {
                                    double valueDouble;
                                    if (!double.TryParse(result, out valueDouble))
                                    {
                                        OnLogTrace("Attempted to convert text to double for Threshold Holding Register read index '{0}' but the text '{1}' could not be converted to a double.", index + 1, result);
                                    }
                                    else
                                    {
                                        resultText = stateMachines[index].ChangeStateTo(valueDouble);
                                        resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, result);

                                        OnMessageReceived(resultText);
                                    }
                                }
                                break;
                            }
                        case ModBusComponent.Configuration.ReadType.Double_HL:
                            {
                                var result = m_Device.ReadDoubleHL(address, requestType);

                                if (result != null)
                                {
                                    // The nullable double is cast for the state machine and
                                    // formatted separately for ScaledValue. The cast cannot throw
                                    // because null was ruled out above.
                                    resultText = stateMachines[index].ChangeStateTo((double)result);

                                    var resultString = string.Format("{0}", (double) result);
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                    OnMessageReceived(resultText);
                                }
                                break;
                            }
                        case ModBusComponent.Configuration.ReadType.Double_LH:
                            {
                                var result = m_Device.ReadDoubleLH(address, requestType);

                                if (result != null)
                                {
                                    resultText = stateMachines[index].ChangeStateTo((double)result);

                                    var resultString = string.Format("{0}", (double)result);
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                    OnMessageReceived(resultText);
                                }
                                break;
                            }
                        case ModBusComponent.Configuration.ReadType.Double_Word:
                            {
                                var result = m_Device.ReadDoubleWord(address, requestType);

                                if (result.Success)
                                {
                                    // result.Value is converted to double for the state change.
                                    // The placeholder replacements below run in the same
                                    // suffixed-first order as in ProcessRegisters, so \High1 is
                                    // handled before \High.
                                    resultText = stateMachines[index].ChangeStateTo((double)result.Value);

                                    var high1String = $"{result.High1}";
                                    var low1String = $"{result.Low1}";

                                    var high2String = $"{result.High2}";
                                    var low2String = $"{result.Low2}";

                                    var highString = $"{result.High}";
                                    var lowString = $"{result.Low}";

                                    resultText = resultText.Replace("\\High1", high1String);
                                    resultText = resultText.Replace("\\Low1", low1String);

                                    resultText = resultText.Replace("\\High2", high2String);
                                    resultText = resultText.Replace("\\Low2", low2String);

                                    resultText = resultText.Replace("\\High", highString);
                                    resultText = resultText.Replace("\\Low", lowString);

                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, high1String, "ScaledHigh1");
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, low1String, "ScaledLow1");

                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, high2String, "ScaledHigh2");
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, low2String, "ScaledLow2");

                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, highString, "ScaledHigh");
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, lowString, "ScaledLow");

                                    OnMessageReceived(resultText);
                                }
                            }
                            break;
                        case ModBusComponent.Configuration.ReadType.Float_HL:
                            {
                                var result = m_Device.ReadFloatHL(address, requestType);

                                if (result != null)
                                {
                                    // Casting the float to double widens it, and formatting the
                                    // widened value can show more digits than the float itself
                                    // would print.
                                    resultText = stateMachines[index].ChangeStateTo((double)result);

                                    var resultString = string.Format("{0}", (double)result);
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                    OnMessageReceived(resultText);
                                }
                                break;
                            }
                        case ModBusComponent.Configuration.ReadType.Float_LH:
                            {
                                var result = m_Device.ReadFloatLH(address, requestType);

                                if (result != null)
                                {
                                    resultText = stateMachines[index].ChangeStateTo((double)result);

                                    var resultString = string.Format("{0}", (double)result);
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                    OnMessageReceived(resultText);
                                }
                                break;
                            }
                        case ModBusComponent.Configuration.ReadType.Float_HL_Reverse:
                            {
                                var result = m_Device.ReadFloatHLReverse(address, requestType);

                                if (result != null)
                                {
                                    resultText = stateMachines[index].ChangeStateTo((double)result);

                                    var resultString = string.Format("{0}", (double)result);
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                    OnMessageReceived(resultText);
                                }
                                break;
                            }
                        case ModBusComponent.Configuration.ReadType.Float_LH_Reverse:
                            {
                                var result = m_Device.ReadFloatLHReverse(address, requestType);

                                if (result != null)
                                {
                                    resultText = stateMachines[index].ChangeStateTo((double)result);

                                    var resultString = string.Format("{0}", (double)result);
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                    OnMessageReceived(resultText);
                                }
                                break;
                            }
                        case ModBusComponent.Configuration.ReadType.High_Byte:
                            {
                                var result = m_Device.ReadHighByte(address, requestType);

                                if (result != null)
                                {
                                    // The byte result is converted to double for the state change,
                                    // and that double is formatted for ScaledValue.
                                    resultText = stateMachines[index].ChangeStateTo((double) result);

                                    var resultString = string.Format("{0}", (double)result);
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                    OnMessageReceived(resultText);
                                }
                                break;
                            }
                        case ModBusComponent.Configuration.ReadType.Low_Byte:
                            {
                                var result = m_Device.ReadLowByte(address, requestType);

                                if (result != null)
                                {
                                    resultText = stateMachines[index].ChangeStateTo((double)result);

                                    var resultString = string.Format("{0}", (double)result);
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                    OnMessageReceived(resultText);
                                }
                                break;
                            }
                        case ModBusComponent.Configuration.ReadType.Word:
                            {
                                var result = m_Device.ReadWord(address, requestType);

                                if (result.Success)
                                {
                                    // The word value is converted to double before the state
                                    // change, and resultString is formatted from that double for
                                    // ScaledValue.
                                    resultText = stateMachines[index].ChangeStateTo((double) result.Value);

                                    var resultString = string.Format("{0}", (double)result.Value);

                                    var highString = $"{result.High}";
                                    var lowString = $"{result.Low}";

                                    resultText = resultText.Replace("\\High", highString);
                                    resultText = resultText.Replace("\\Low", lowString);
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledValue(resultText, resultString);

                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, highString, "ScaledHigh");
                                    resultText = Predator.CNCService.Plugins.StringHandling.ScaledReplacement(resultText, lowString, "ScaledLow");

                                    OnMessageReceived(resultText);
                                }
                            }
                            break;
                        // ReadType values without a case read nothing and send no message, as in
                        // ProcessRegisters.
                        default:
                            break;
                    }
                }
                catch (Exception ex)
                {
                    // The error text names the threshold group. Request types other than holding
                    // and input register produce no log line.
                    if (requestType == ModBusRequestType.HoldingRegister)
                    {
                        OnLogError("Error trying to read from threshold holding register #{0} address '{1}', Error Message: {2}", index + 1, address, ex.Message);
                    }
                    else if (requestType == ModBusRequestType.InputRegister)
                    {
                        OnLogError("Error trying to read from threshold input register #{0} address '{1}', Error Message: {2}", index + 1, address, ex.Message);
                    }
                }
            }
        }

        /// <summary>
        /// Threshold holding entries are read from the holding register table.
        /// </summary>
        private void ProcessThresholdHoldingRegisters()
        {
            ProcessThresholdRegisters(m_StateMachine.ThresholdHoldingRegisters, m_Configuration.ThresholdHoldingRegisters.Entries, ModBusRequestType.HoldingRegister);
        }

        /// <summary>
        /// Threshold input entries are read from the input register table.
        /// </summary>
        private void ProcessThresholdInputRegisters()
        {
            ProcessThresholdRegisters(m_StateMachine.ThresholdInputRegisters, m_Configuration.ThresholdInputRegisters.Entries, ModBusRequestType.InputRegister);
        }
    }
}
