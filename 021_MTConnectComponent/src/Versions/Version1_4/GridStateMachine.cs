/*
 * Turns machine status changes into response text, tracking one machine-level state plus five
 * per-spindle grid state machines. Callers report either a machine state (alarm, stop, lost
 * connection and the like) or execution and controller modes with optional per-spindle directions.
 * A mode report leaves the machine level in PowerMachine, and any end text of the state being left
 * comes before the spindle output. Entering any machine state other than PowerMachine or Unknown
 * resets all five spindle grids to Invalid. The start and end texts for each state are read from
 * the configuration once, in the constructor, and an empty text means nothing is written.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Configurations;
using System;
using System.Collections.Generic;
using System.Linq;

namespace MTConnectComponent.Versions.Version1_4
{
    public class GridStateMachine
    {
        /// <summary>
        /// Number of spindles whose grid entries receive mode changes; zero sends mode reports
        /// through grid entry 0 only.
        /// </summary>
        private int m_SpindleCount = 0;
        /// <summary>
        /// Starts at Available, so the first mode report takes the Available branch, which moves to
        /// PowerMachine without emitting end text.
        /// </summary>
        private MachineState m_CurrentState = MachineState.Available;
        /// <summary>
        /// ChangeStateTo(MachineState) compares this with m_CurrentState to suppress output when a
        /// transition keeps the same state.
        /// </summary>
        private MachineState m_PreviousState;
        /// <summary>
        /// Index 0 also serves the path that ignores spindle count and direction.
        /// </summary>
        private List<SpindleGridStateMachine> m_Grid = new List<SpindleGridStateMachine>();

        /// <summary>
        /// Text emitted on entering a state; an empty string means nothing is written for that
        /// state.
        /// </summary>
        public Dictionary<MachineState, string> StateStartResponses { get; set; }

        public Dictionary<MachineState, string> StateEndResponses { get; set; }

        /// <summary>
        /// config.Grid1_4Config must hold at least five entries, since indices 0 to 4 are read.
        /// </summary>
        public GridStateMachine(ref MTConnectMachineConfig config)
        {
            this.StateStartResponses = new Dictionary<MachineState, string>();
            this.StateEndResponses = new Dictionary<MachineState, string>();
            this.m_SpindleCount = config.SpindleCount;
            this.m_Grid.Add(new SpindleGridStateMachine(config.Grid1_4Config[0]));
            this.m_Grid.Add(new SpindleGridStateMachine(config.Grid1_4Config[1]));
            this.m_Grid.Add(new SpindleGridStateMachine(config.Grid1_4Config[2]));
            this.m_Grid.Add(new SpindleGridStateMachine(config.Grid1_4Config[3]));
            this.m_Grid.Add(new SpindleGridStateMachine(config.Grid1_4Config[4]));

            LoadStandardStatus(ref config.MachineStatus, ref config.ConnectionStatus);
        }

        /// <summary>
        /// Sets nine keys in each map: Available, PowerMachine and Unknown get empty text, and each
        /// other state gets its configured text only while its Enable flag is true.
        /// </summary>
        private void LoadStandardStatus(ref MachineStatusConfig machineConfig, ref ConnectionStatusConfig connectConfig)
        {
            // connection status
            this.StateStartResponses[MachineState.Available] = string.Empty;
            this.StateStartResponses[MachineState.PowerMachine] = string.Empty;
            this.StateStartResponses[MachineState.Unknown] = string.Empty;
            this.StateStartResponses[MachineState.NoResponse] = (connectConfig.EnableNoResponse ? connectConfig.StartNoResponse : string.Empty);
            this.StateStartResponses[MachineState.Unavailable] = (connectConfig.EnableUnavailable ? connectConfig.StartUnavailable : string.Empty);
            this.StateStartResponses[MachineState.ErrorResponse] = (connectConfig.EnableErrorResponse ? connectConfig.StartErrorResponse : string.Empty);

            this.StateStartResponses[MachineState.EmergencyStop] = (machineConfig.EnableEmergencyStop ? machineConfig.StartEmergencyStop : string.Empty);
            this.StateStartResponses[MachineState.Alarm] = (machineConfig.EnableAlarm ? machineConfig.StartAlarm : string.Empty);
            this.StateStartResponses[MachineState.Paused] = (machineConfig.EnablePaused ? machineConfig.StartPaused : string.Empty);

            // connection status
            this.StateEndResponses[MachineState.Available] = string.Empty;
            this.StateEndResponses[MachineState.PowerMachine] = string.Empty;
            this.StateEndResponses[MachineState.Unknown] = string.Empty;
            this.StateEndResponses[MachineState.NoResponse] = (connectConfig.EnableNoResponse ? connectConfig.EndNoResponse : string.Empty);
            this.StateEndResponses[MachineState.Unavailable] = (connectConfig.EnableUnavailable ? connectConfig.EndUnavailable : string.Empty);
            this.StateEndResponses[MachineState.ErrorResponse] = (connectConfig.EnableErrorResponse ? connectConfig.EndErrorResponse : string.Empty);

            this.StateEndResponses[MachineState.EmergencyStop] = (machineConfig.EnableEmergencyStop ? machineConfig.EndEmergencyStop : string.Empty);
            this.StateEndResponses[MachineState.Alarm] = (machineConfig.EnableAlarm ? machineConfig.EndAlarm : string.Empty);
            this.StateEndResponses[MachineState.Paused] = (machineConfig.EnablePaused ? machineConfig.EndPaused : string.Empty);
        }

        /// <summary>
        /// Only grid entry 0 is driven; the branch is picked by the current machine state so any
        /// end text of a left state precedes the grid text.
        /// </summary>
        private string ChangeStateNoSpindle(ExecutionModeEnum executionMode, ControllerModeEnum controllerMode)
        {
            string output;

            if (this.m_CurrentState == MachineState.Available)
            {
                // transition from Available to PowerMachine
                output = StartOnlyOutputText(this.m_Grid[0].ChangeStateTo(executionMode, controllerMode));

                // The Available end text is always empty, so this branch changes state directly
                // instead of going through ChangeStateTo(MachineState).
                this.m_PreviousState = this.m_CurrentState;
                this.m_CurrentState = MachineState.PowerMachine;

                return output;
            }
            else if (this.m_CurrentState != MachineState.PowerMachine)
            {
                // transition to the PowerMachine, then what we want
                var endOutput = this.ChangeStateTo(MachineState.PowerMachine);
                // This grid text is not wrapped by StartOnlyOutputText; StartAndEndOutputText adds
                // the line break and escaping for the joined result.
                var startOutput = this.m_Grid[0].ChangeStateTo(executionMode, controllerMode);
                output = StartAndEndOutputText(endOutput, startOutput);

                return output;
            }
            else
            {
                // we are in the PowerMachine state, just change to what we want
                this.ChangeStateTo(MachineState.PowerMachine);
                // The PowerMachine-to-PowerMachine call above returns empty text and only sets
                // m_PreviousState to PowerMachine.
                output = StartOnlyOutputText(this.m_Grid[0].ChangeStateTo(executionMode, controllerMode));

                return output;
            }
        }

        /// <summary>
        /// True only for Active execution, Auto control and a Stopped spindle; that spindle is then
        /// reported as Ready instead of Active.
        /// </summary>
        private bool IsActuallyReady(ExecutionModeEnum executionMode, ControllerModeEnum controllerMode, DirectionEnum direction)
        {
            return executionMode == ExecutionModeEnum.Active && controllerMode == ControllerModeEnum.Auto && direction == DirectionEnum.Stopped;
        }

        /// <summary>
        /// Uses the same three branches as ChangeStateNoSpindle, but each spindle up to
        /// m_SpindleCount gets its own mode, picked from its direction entry.
        /// </summary>
        public string ChangeStateTo(ExecutionModeEnum executionMode, ControllerModeEnum controllerMode, List<DirectionEnum?> direction = null)
        {
            if (direction == null || this.m_SpindleCount == 0)
            {
                // spindle count does not matter if no direction was given
                return ChangeStateNoSpindle(executionMode, controllerMode);
            }

            string output = string.Empty;

            if (this.m_CurrentState == MachineState.Available)
            {
                // transition from Available to PowerMachine
                for (var i = 0; i < this.m_SpindleCount; i++)
                {
                    // Missing or null entries count as Clockwise, which never passes
                    // IsActuallyReady; with Active, Auto, list [Stopped] and two spindles, spindle
                    // 0 gets Ready and spindle 1 gets Active.
                    var dir = DirectionEnum.Clockwise;
                    if (direction.Count > i)
                        dir = direction[i] ?? DirectionEnum.Clockwise;

                    if (IsActuallyReady(executionMode, controllerMode, dir))
                    {
                        output += StartOnlyOutputText(this.m_Grid[i].ChangeStateTo(ExecutionModeEnum.Ready, controllerMode));
                    }
                    else
                    {
                        output += StartOnlyOutputText(this.m_Grid[i].ChangeStateTo(executionMode, controllerMode));
                    }
                }

                this.m_PreviousState = this.m_CurrentState;
                this.m_CurrentState = MachineState.PowerMachine;

                return output;
            }
            else if (this.m_CurrentState != MachineState.PowerMachine)
            {
                // transition to the PowerMachine, then what we want
                var endOutput = this.ChangeStateTo(MachineState.PowerMachine);
                // Each spindle piece is already escaped and ends in CRLF; the joined text is then
                // escaped once more by StartAndEndOutputText.
                var startOutput = string.Empty;
                for (var i = 0; i < this.m_SpindleCount; i++)
                {
                    var dir = DirectionEnum.Clockwise;
                    if (direction.Count > i)
                        dir = direction[i] ?? DirectionEnum.Clockwise;

                    if (IsActuallyReady(executionMode, controllerMode, dir))
                    {
                        startOutput += StartOnlyOutputText(this.m_Grid[i].ChangeStateTo(ExecutionModeEnum.Ready, controllerMode));
                    }
                    else
                    {
                        startOutput += StartOnlyOutputText(this.m_Grid[i].ChangeStateTo(executionMode, controllerMode));
                    }
                }
                output = StartAndEndOutputText(endOutput, startOutput);

                return output;
            }
            else
            {
                // we are in the PowerMachine state, just change to what we want
                this.ChangeStateTo(MachineState.PowerMachine);
                for (var i = 0; i < this.m_SpindleCount; i++)
                {
                    var dir = DirectionEnum.Clockwise;
                    if (direction.Count > i)
                        dir = direction[i] ?? DirectionEnum.Clockwise;

                    if (IsActuallyReady(executionMode, controllerMode, dir))
                    {
                        output += StartOnlyOutputText(this.m_Grid[i].ChangeStateTo(ExecutionModeEnum.Ready, controllerMode));
                    }
                    else
                    {
                        output += StartOnlyOutputText(this.m_Grid[i].ChangeStateTo(executionMode, controllerMode));
                    }
                }

                return output;
            }
        }

        /// <summary>
        /// Resets the spindle grids where needed, records the transition, then builds the previous
        /// state's end text followed by the new state's start text.
        /// </summary>
        public string ChangeStateTo(MachineState newState, IAlarm alarmInfo = null)
        {
            string output = string.Empty;

            switch (newState)
            {
                // Leaving the grids unchanged here lets mode reports return to PowerMachine
                // without wiping spindle state.
                case MachineState.PowerMachine:
                case MachineState.Unknown:
                    break;
                default:
                    // The grids' own output from the reset is discarded.
                    this.m_Grid[0].ChangeStateTo(ExecutionModeEnum.Invalid, ControllerModeEnum.Invalid);
                    this.m_Grid[1].ChangeStateTo(ExecutionModeEnum.Invalid, ControllerModeEnum.Invalid);
                    this.m_Grid[2].ChangeStateTo(ExecutionModeEnum.Invalid, ControllerModeEnum.Invalid);
                    this.m_Grid[3].ChangeStateTo(ExecutionModeEnum.Invalid, ControllerModeEnum.Invalid);
                    this.m_Grid[4].ChangeStateTo(ExecutionModeEnum.Invalid, ControllerModeEnum.Invalid);
                    break;
            }

            this.m_PreviousState = this.m_CurrentState;
            this.m_CurrentState = newState;

            // The grid reset above still runs, but a repeated state such as two Alarm reports in a
            // row yields text only the first time.
            if (m_PreviousState == m_CurrentState)
                return string.Empty;

            // A state missing from StateEndResponses throws KeyNotFoundException here; only the
            // nine states set in LoadStandardStatus are present, so any other state
            // reaching this lookup fails.
            if (this.StateEndResponses[m_PreviousState] != string.Empty)
                output = string.Format("{0}\r\n", StringHandling.EscapeSequence(this.StateEndResponses[m_PreviousState]));

            // An empty start text still returns the end text built above.
            if (this.StateStartResponses[m_CurrentState] == string.Empty)
                return output;

            if (m_CurrentState == MachineState.Alarm && alarmInfo != null)
            {
                // Zero-pads to four digits, so alarm number 7 becomes "0007".
                var sNumber = alarmInfo.Number.ToString("D4");
                // The start text goes through Value, then Type, then Message, and the result is
                // escaped last.
                output += string.Format("{0}\r\n", StringHandling.EscapeSequence(StringHandling.Message(StringHandling.Type(StringHandling.Value(this.StateStartResponses[m_CurrentState], sNumber), alarmInfo.Type), alarmInfo.Message.Trim())));
                return output;
            }
            else if (m_CurrentState == MachineState.Alarm && alarmInfo == null)
            {
                // Without alarm details the same three steps run with empty values.
                output += string.Format("{0}\r\n", StringHandling.EscapeSequence(StringHandling.Message(StringHandling.Type(StringHandling.Value(this.StateStartResponses[m_CurrentState], string.Empty), string.Empty), string.Empty)));
                return output;
            }

            output += string.Format("{0}\r\n", StringHandling.EscapeSequence(this.StateStartResponses[m_CurrentState]));

            return output;
        }

        /// <summary>
        /// Empty input stays empty, so concatenating several spindles' results adds no blank lines.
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
        /// Joins two texts so each ends in CRLF, then escapes the whole; ("A", "B") gives
        /// "A\r\nB\r\n" before escaping.
        /// </summary>
        private string StartAndEndOutputText(string first, string second)
        {
            string output = "";
            if (first != "") output = first;
            // Runs even when first is empty, so ("", "X") gives "\r\nX\r\n" and ("", "") gives
            // "\r\n".
            if (!output.EndsWith("\r\n")) output += "\r\n";
            if (second != "") output += second;
            if (!output.EndsWith("\r\n")) output += "\r\n";

            output = StringHandling.EscapeSequence(output);

            return output;
        }
    }
}
