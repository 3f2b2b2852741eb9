/*
 * Keeps one machine-level state, such as Idle, Running or AlarmActive, over five per-spindle grid
 * state machines, and returns the response text that each change produces. The constructor builds
 * the five grid machines and fills the start and end response tables from the status config. Mode
 * updates go through the mode-based ChangeStateTo, which moves the machine to Running and forwards
 * the modes to each spindle's grid machine. Machine-state changes go through the MachineState
 * overload, which emits the end text of the state being left and the start text of the new one.
 * Each piece of text is escaped and ends in CRLF.
 */
using System;
using System.Collections.Generic;

using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.State_Machines;

namespace MTConnectComponent.Versions.Version1_3
{
    /// <summary>
    /// Tracks the machine state together with the grid state of each spindle.
    /// </summary>
    public class GridStateMachine
    {

        /// <summary>
        /// Gets or sets the state start responses.
        /// </summary>
        /// <value>
        /// The state start responses.
        /// </value>
        public Dictionary<MachineState, string> StateStartResponses { get; set; }

        /// <summary>
        /// Gets or sets the state end responses.
        /// </summary>
        /// <value>
        /// The state end responses.
        /// </value>
        public Dictionary<MachineState, string> StateEndResponses { get; set; }



        /// <summary>
        /// Number of spindles the mode update loops over. The loops index m_Grid from 0, so a value
        /// above five runs past the list, and zero selects the no-spindle path.
        /// </summary>
        private int m_SpindleCount;
        /// <summary>
        /// Filled with exactly five machines by the constructor. When no spindle directions are
        /// given, only the first one receives mode updates.
        /// </summary>
        private List<SpindleGridStateMachine> m_Grid = new List<SpindleGridStateMachine>();
        /// <summary>
        /// Starting at Idle means the first mode update takes the Idle branch and goes straight to
        /// Running without any machine-level response text.
        /// </summary>
        private MachineState m_CurrentState = MachineState.Idle;
        /// <summary>
        /// Its end response is written when a change leaves it. It is overwritten on every
        /// machine-level change, including a repeat of the same state.
        /// </summary>
        private MachineState m_PreviousState;


        /// <summary>
        /// Initializes a new instance of the <see cref="GridStateMachine" /> class.
        /// </summary>
        public GridStateMachine(ref MTConnectMachineConfig config)
        {
            // Both tables must exist before LoadStandardStatus fills them, because ChangeStateTo
            // reads them with the indexer, which throws for a state that has no key.
            StateStartResponses = new Dictionary<MachineState, string>();
            StateEndResponses = new Dictionary<MachineState, string>();

            m_SpindleCount = config.SpindleCount;

            // Five machines are built whatever SpindleCount is, so Grid1_3Config needs at least
            // five entries. ChangeStateTo(MachineState) resets all five by fixed index.
            m_Grid.Add(new SpindleGridStateMachine(config.Grid1_3Config[0]));
            m_Grid.Add(new SpindleGridStateMachine(config.Grid1_3Config[1]));
            m_Grid.Add(new SpindleGridStateMachine(config.Grid1_3Config[2]));
            m_Grid.Add(new SpindleGridStateMachine(config.Grid1_3Config[3]));
            m_Grid.Add(new SpindleGridStateMachine(config.Grid1_3Config[4]));

            LoadStandardStatus(ref config.MachineStatus, ref config.ConnectionStatus);
        }


        /// <summary>
        /// Fills both tables for nine states. Unknown, Idle and Running always map to empty text.
        /// Each other state uses its configured start or end text only when its Enable flag is set,
        /// and an empty string otherwise; ChangeStateTo treats an empty string as nothing to emit.
        /// </summary>
        private void LoadStandardStatus(ref MachineStatusConfig machineConfig, ref ConnectionStatusConfig connectConfig)
        {
            StateStartResponses[MachineState.Unknown] = string.Empty;
            StateStartResponses[MachineState.Idle] = string.Empty;
            StateStartResponses[MachineState.Running] = string.Empty;
            StateStartResponses[MachineState.NotResponding] = connectConfig.EnableNoResponse ? connectConfig.StartNoResponse : string.Empty;
            StateStartResponses[MachineState.Unavailable] = connectConfig.EnableUnavailable ? connectConfig.StartUnavailable : string.Empty;
            StateStartResponses[MachineState.ErrorResponse] = connectConfig.EnableErrorResponse ? connectConfig.StartErrorResponse : string.Empty;
            StateStartResponses[MachineState.EmergencyStop] = machineConfig.EnableEmergencyStop ? machineConfig.StartEmergencyStop : string.Empty;
            StateStartResponses[MachineState.AlarmActive] = machineConfig.EnableAlarm ? machineConfig.StartAlarm : string.Empty;
            StateStartResponses[MachineState.Paused] = machineConfig.EnablePaused ? machineConfig.StartPaused : string.Empty;

            StateEndResponses[MachineState.Unknown] = string.Empty;
            StateEndResponses[MachineState.Idle] = string.Empty;
            StateEndResponses[MachineState.Running] = string.Empty;
            StateEndResponses[MachineState.NotResponding] = connectConfig.EnableNoResponse ? connectConfig.EndNoResponse : string.Empty;
            StateEndResponses[MachineState.Unavailable] = connectConfig.EnableUnavailable ? connectConfig.EndUnavailable : string.Empty;
            StateEndResponses[MachineState.ErrorResponse] = connectConfig.EnableErrorResponse ? connectConfig.EndErrorResponse : string.Empty;
            StateEndResponses[MachineState.EmergencyStop] = machineConfig.EnableEmergencyStop ? machineConfig.EndEmergencyStop : string.Empty;
            StateEndResponses[MachineState.AlarmActive] = machineConfig.EnableAlarm ? machineConfig.EndAlarm : string.Empty;
            StateEndResponses[MachineState.Paused] = machineConfig.EnablePaused ? machineConfig.EndPaused : string.Empty;
        }


        /// <summary>
        /// Handles a mode update when no per-spindle data applies: only grid 0 receives the modes,
        /// and the machine ends in Running in all three branches.
        /// </summary>
        private string ChangeStateNoSpindle(ExecutionModeEnum executionMode, ControllerModeEnum controllerMode)
        {
            string output;

            // Change between anything and Running
            if (m_CurrentState == MachineState.Idle)
            {
                // From Idle the state is switched directly, bypassing ChangeStateTo(MachineState).
                // The grid machines are therefore not reset to Invalid, and no end or start text
                // is produced because both Idle and Running map to empty text.
                output = StartOnlyOutputText(m_Grid[0].ChangeStateTo(executionMode, controllerMode));
                m_PreviousState = m_CurrentState;
                m_CurrentState = MachineState.Running;
                return output;
            }
            else if (m_CurrentState != MachineState.Running)
            {
                // When leaving a state such as AlarmActive, the machine-level change runs first so
                // that state's end response is emitted. The grid output follows, and the two are
                // joined in one block.
                string output1 = ChangeStateTo(MachineState.Running);
                string output2 = m_Grid[0].ChangeStateTo(executionMode, controllerMode);
                output = StartAndEndOutputText(output1, output2);
                return output;
            }
            else
            {
                // Already Running: this call repeats the state, so it returns empty and only sets
                // m_PreviousState to Running. Its output is deliberately ignored.
                ChangeStateTo(MachineState.Running);
                output = StartOnlyOutputText(m_Grid[0].ChangeStateTo(executionMode, controllerMode));
                return output;
            }            
        }

        /// <summary>
        /// Returns true only for Active mode under Auto control with the spindle stopped. Callers
        /// then report Ready to that spindle's grid machine instead of Active.
        /// </summary>
        private bool IsActuallyReady(ExecutionModeEnum executionMode, ControllerModeEnum controllerMode, DirectionEnum direction)
        {
            bool retVal = false;

            if ((executionMode == ExecutionModeEnum.Active) && (controllerMode == ControllerModeEnum.Auto) && (direction == DirectionEnum.Stopped))
                retVal = true;

            return retVal;
        }

        /// <summary>
        /// Changes the state to.
        /// </summary>
        /// <param name="executionMode">The execution mode.</param>
        /// <param name="controllerMode">The controller mode.</param>
        /// <param name="direction">The direction of each spindle (if known).</param>
        public string ChangeStateTo(ExecutionModeEnum executionMode, ControllerModeEnum controllerMode, List<DirectionEnum?> direction = null)
        {
            // A null direction list or zero spindles falls back to the single-grid path, whatever
            // the list contains.
            if (direction == null || m_SpindleCount == 0)
                return this.ChangeStateNoSpindle(executionMode, controllerMode);

            string output = string.Empty;

            // Change between anything and Running
            if (m_CurrentState == MachineState.Idle)
            {
                for (int idx = 0; idx < m_SpindleCount; idx++)
                {
                    // Missing or null entries default to Clockwise, so they never count as
                    // stopped. For example, with two spindles, Active and Auto, and a list holding
                    // only Stopped, spindle 0 is sent Ready and spindle 1 is sent Active.
                    DirectionEnum thisDirection = DirectionEnum.Clockwise;
                    if (direction.Count > idx)
                        thisDirection = direction[idx] ?? DirectionEnum.Clockwise;

                    if (IsActuallyReady(executionMode, controllerMode, thisDirection))
                    {
                        // Each spindle's text is escaped and terminated separately, then appended
                        // in spindle order.
                        output += StartOnlyOutputText(m_Grid[idx].ChangeStateTo(ExecutionModeEnum.Ready, controllerMode));
                    }
                    else
                    {
                        output += StartOnlyOutputText(m_Grid[idx].ChangeStateTo(executionMode, controllerMode));
                    }
                }

                m_PreviousState = m_CurrentState;
                m_CurrentState = MachineState.Running;
                return output;
            }
            else if (m_CurrentState != MachineState.Running)
            {
                // Same ordering as the no-spindle path: the end text of the previous state comes
                // first, then all spindle texts. The spindle texts here are collected unescaped,
                // because StartAndEndOutputText escapes the joined result.
                string output1 = ChangeStateTo(MachineState.Running);
                string output2 = string.Empty;

                for (int idx = 0; idx < m_SpindleCount; idx++)
                {
                    DirectionEnum thisDirection = DirectionEnum.Clockwise;
                    if (direction.Count > idx)
                        thisDirection = direction[idx] ?? DirectionEnum.Clockwise;

                    if (IsActuallyReady(executionMode, controllerMode, thisDirection))
                    {
                        output2 += StartOnlyOutputText(m_Grid[idx].ChangeStateTo(ExecutionModeEnum.Ready, controllerMode));
                    }
                    else
                    {
                        output2 += StartOnlyOutputText(m_Grid[idx].ChangeStateTo(executionMode, controllerMode));
                    }
                }
                output = StartAndEndOutputText(output1, output2);
                return output;
            }
            else
            {
                // Like the no-spindle Running branch, this only refreshes m_PreviousState, since
                // the transition text is empty.
                ChangeStateTo(MachineState.Running);
                for (int idx = 0; idx < m_SpindleCount; idx++)
                {
                    DirectionEnum thisDirection = DirectionEnum.Clockwise;
                    if (direction.Count > idx)
                        thisDirection = direction[idx] ?? DirectionEnum.Clockwise;

                    if (IsActuallyReady(executionMode, controllerMode, thisDirection))
                    {
                        output += StartOnlyOutputText(m_Grid[idx].ChangeStateTo(ExecutionModeEnum.Ready, controllerMode));
                    }
                    else
                    {
                        output += StartOnlyOutputText(m_Grid[idx].ChangeStateTo(executionMode, controllerMode));
                    }
                }
                return output;
            }
        }



        /// <summary>
        /// Changes the state to.
        /// </summary>
        /// <param name="newState">The new state.</param>
        /// <param name="alarmInfo">The alarm information (if applicable).</param>
        public string ChangeStateTo(MachineState newState, IAlarm alarmInfo = null)
        {
            string output = string.Empty;
            // Every state except Running and Unknown resets all five grid machines to Invalid and
            // discards their text. This runs before the repeat check, so even a repeated alarm
            // still resets them.
            switch (newState)
            {
                case MachineState.Idle:
                case MachineState.NotResponding:
                case MachineState.Unavailable:
                case MachineState.ErrorResponse:
                case MachineState.Paused:
                case MachineState.EmergencyStop:
                case MachineState.AlarmActive:
                default:
                    m_Grid[0].ChangeStateTo(ExecutionModeEnum.Invalid, ControllerModeEnum.Invalid);
                    m_Grid[1].ChangeStateTo(ExecutionModeEnum.Invalid, ControllerModeEnum.Invalid);
                    m_Grid[2].ChangeStateTo(ExecutionModeEnum.Invalid, ControllerModeEnum.Invalid);
                    m_Grid[3].ChangeStateTo(ExecutionModeEnum.Invalid, ControllerModeEnum.Invalid);
                    m_Grid[4].ChangeStateTo(ExecutionModeEnum.Invalid, ControllerModeEnum.Invalid);
                    break;
                case MachineState.Running:
                case MachineState.Unknown:
                    break;
            }
            m_PreviousState = m_CurrentState;
            m_CurrentState = newState;

            // A repeated state produces no text, because m_PreviousState was just set to the same
            // value.
            if (m_PreviousState == m_CurrentState)
            {
                return string.Empty;
            }

            // The end text of the state being left comes first in the output.
            if (StateEndResponses[m_PreviousState] != string.Empty)
            {
                output = string.Format("{0}\r\n", StringHandling.EscapeSequence(StateEndResponses[m_PreviousState]));
            }

            // With no start text for the new state, only the end text, if any, is returned.
            if (StateStartResponses[m_CurrentState] == string.Empty)
            {
                return output;
            }

            if ((m_CurrentState == MachineState.AlarmActive) && (alarmInfo != null))
            {
                // Pads the alarm number to four digits, so 7 becomes "0007". It is then passed
                // into the start text through StringHandling.Value, Type and Message, together
                // with the alarm type and the trimmed message, before escaping.
                string number = alarmInfo.Number.ToString("D4");
                output += string.Format("{0}\r\n", StringHandling.EscapeSequence(StringHandling.Message(StringHandling.Type(StringHandling.Value(StateStartResponses[m_CurrentState], number), alarmInfo.Type), alarmInfo.Message.Trim())));
                return output;
            }

            if ((m_CurrentState == MachineState.AlarmActive) && (alarmInfo == null))
            {
                // Without alarm information, the same three StringHandling steps still run but
                // receive empty strings.
                output += string.Format("{0}\r\n", StringHandling.EscapeSequence(StringHandling.Message(StringHandling.Type(StringHandling.Value(StateStartResponses[m_CurrentState], string.Empty), string.Empty), string.Empty)));
                return output;
            }

            output += string.Format("{0}\r\n", StringHandling.EscapeSequence(StateStartResponses[m_CurrentState]));
            return output;
        }



        /// <summary>
        /// Empty input stays empty, so a spindle with no text adds no blank line. Other input is
        /// escaped and CRLF-terminated.
        /// </summary>
        private string StartOnlyOutputText(string first)
        {
            string output = first;

            if (output != string.Empty)
            {
                output = StringHandling.EscapeSequence(first) + "\r\n";
            }
            return output;
        }


        /// <summary>
        /// Joins two texts, making sure each part ends in CRLF, then escapes the whole result. For
        /// example, "A\r\n" and "B" give "A\r\nB\r\n". Two empty inputs still yield a single CRLF.
        /// </summary>
        private string StartAndEndOutputText(string first, string second)
        {
            string output = "";

            if (first != "")
            {
                output = first;
            }
            if (!output.EndsWith("\r\n"))
            {
                output += "\r\n";
            }

            if (second != "")
            {
                output += second;
            }
            if (!output.EndsWith("\r\n"))
            {
                output += "\r\n";
            }

            output = StringHandling.EscapeSequence(output);

            return output;
        }

    }

}
