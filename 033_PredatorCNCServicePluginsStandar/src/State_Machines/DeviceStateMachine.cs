/*
 * Holds one sub-machine for each value a machine-style device reports and builds them from
 * configuration objects. The constructor fills the counter, feed, spindle and override slots with
 * disabled placeholders, so callers can call ChangeStateTo or Reset on them before, or without,
 * loading their configuration. ProgramOverrideState is the exception: it stays null until
 * InitializeProgramOverride runs. Each Initialize method replaces its machines with new ones,
 * which forgets any values read so far. NonCycleReset and Reset only clear remembered values;
 * templates and enabled flags stay.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace Predator.CNCService.Plugins.State_Machines
{
    /// <summary>
    /// Everything a machine-style terminal reports: its status (with the MachineStatusConfig and
    /// ConnectionStatusConfig texts), program, part, line and tool values, feed/spindle/load values, overrides,
    /// the program override, 50 digital I/O signals and macro variables. Each Initialize method loads one group
    /// from its configuration; a group not loaded stays disabled.
    /// </summary>
    public class DeviceStateMachine
    {
        public DeviceStateMachine()
        {
            StatusState = new StatusStateMachine();
            ProgramNumberState = Disabled();
            ProgramNameState = Disabled();
            PartCountState = Disabled();
            ProgramLineNumberState = Disabled();
            ToolNumberState = Disabled();
            // A threshold of 0 lets any nonzero change through, and int.MaxValue sets no cap; with
            // Enabled false, ChangeStateTo returns empty text anyway.
            FeedRateState = new SpindleFeedStyleStateMachine(string.Empty, 0, int.MaxValue, ScaledValueSupportType.None) { Enabled = false };
            SpindleState = new SpindleFeedStyleStateMachine(string.Empty, 0, int.MaxValue, ScaledValueSupportType.None) { Enabled = false };
            SpindleLoadState = new SpindleFeedStyleStateMachine(string.Empty, 0, int.MaxValue, ScaledValueSupportType.None) { Enabled = false };
            FeedRateOverrideState = new StartEndOverrideStateMachine(string.Empty, string.Empty) { Enabled = false };
            SpindleOverrideState = new StartEndOverrideStateMachine(string.Empty, string.Empty) { Enabled = false };
            RapidOverrideState = new StartEndOverrideStateMachine(string.Empty, string.Empty) { Enabled = false };
            // Each of the fifty signals is enabled but has empty High and Low templates, so
            // ChangeStateTo records the level yet returns empty text until a caller sets the
            // templates.
            DigitalIOState = Enumerable.Range(0, 50).Select(i => new HighLowStateMachine()).ToList();
            // Starts with zero slots, so VariableStateChange has no valid index until this
            // property is replaced with a larger machine.
            MacroVariableState = new MacroVariableStateMachine(0);
        }

        public StatusStateMachine StatusState { get; set; }
        public ProgramPartLineStyleStateMachine ProgramNumberState { get; private set; }
        public ProgramPartLineStyleStateMachine ProgramNameState { get; private set; }
        public ProgramPartLineStyleStateMachine PartCountState { get; private set; }
        public ProgramPartLineStyleStateMachine ProgramLineNumberState { get; private set; }
        public ProgramPartLineStyleStateMachine ToolNumberState { get; private set; }
        public SpindleFeedStyleStateMachine FeedRateState { get; private set; }
        public SpindleFeedStyleStateMachine SpindleState { get; private set; }
        public SpindleFeedStyleStateMachine SpindleLoadState { get; private set; }
        public StartEndOverrideStateMachine FeedRateOverrideState { get; private set; }
        public StartEndOverrideStateMachine SpindleOverrideState { get; private set; }
        public StartEndOverrideStateMachine RapidOverrideState { get; private set; }
        public ProgramOverrideStateMachine ProgramOverrideState { get; private set; }
        public List<HighLowStateMachine> DigitalIOState { get; set; }
        public MacroVariableStateMachine MacroVariableState { get; set; }

        /// <summary>Loads the start and end texts of every machine state and connection state (disabled ones send nothing).</summary>
        public void InitializeStateMachine(ref MachineStatusConfig machineConfig, ref ConnectionStatusConfig connectionConfig)
        {
            // Each name must be an exact, case-sensitive MachineState name, or Enum.Parse throws
            // ArgumentException, and machineConfig must have matching Enable, Start and End
            // properties.
            foreach (string state in MachineStatusConfig.States)
            {
                SetTemplates(machineConfig, (MachineState)Enum.Parse(typeof(MachineState), state), "Enable" + state, "Start" + state, "End" + state);
            }
            // These are written after the machine-status loop, so if a name appeared in both, the
            // connection config's texts would be the ones kept.
            foreach (string state in new[] { "NoResponse", "ErrorResponse", "Unavailable" })
            {
                SetTemplates(connectionConfig, (MachineState)Enum.Parse(typeof(MachineState), state), "Enable" + state, "Start" + state, "End" + state);
            }
        }

        public void InitializeCounters(ref CountersConfig config)
        {
            // This call also loads the line number (see InitializeProgramNumber).
            InitializeProgramNumber(ref config);
            InitializeProgramName(ref config);
            // Part count is the only counter with delta support and no end template: going from 41
            // to 42 fills "\Delta" with "1" and sends only the start text. The first reading gives
            // "0", because there is no old number to parse.
            PartCountState = Value(config.PartCount, string.Empty, config.EnablePartCount, DeltaSupportType.Full);
            // Delta is disabled here, so a "\Delta" in the tool templates always becomes "0".
            ToolNumberState = Value(config.StartToolNumber, config.EndToolNumber, config.EnableToolNumber, DeltaSupportType.Disabled);
        }

        public void InitializeProgramNumber(ref CountersConfig config)
        {
            ProgramNumberState = Value(config.StartProgramNumber, config.EndProgramNumber, config.EnableProgramNumber, DeltaSupportType.Disabled);
            // The line number is loaded here too, so reloading the program number also replaces
            // the line-number machine and forgets its last value.
            ProgramLineNumberState = Value(config.StartLineNumber, config.EndLineNumber, config.EnableLineNumber, DeltaSupportType.Disabled);
        }

        public void InitializeProgramName(ref CountersConfig config)
        {
            ProgramNameState = Value(config.StartProgramName, config.EndProgramName, config.EnableProgramName, DeltaSupportType.Disabled);
        }

        public void InitializeSpindleFeedRapid(ref SpindleFeedRapidConfig config)
        {
            // Reloading replaces all six machines, so the next reading of each is sent even if it
            // has not changed. With FeedRateDeltaThreshold 5 and 100 last sent, 104 is held back
            // (4·100 < 100·5) while 105 is sent.
            FeedRateState = new SpindleFeedStyleStateMachine(config.FeedRateOutput, config.FeedRateDeltaThreshold, config.FeedRateMaximum, ScaledValueSupportType.None) { Enabled = config.FeedRateEnable };
            SpindleState = new SpindleFeedStyleStateMachine(config.SpindleOutput, config.SpindleDeltaThreshold, config.SpindleMaximum, ScaledValueSupportType.None) { Enabled = config.SpindleEnable };
            // Spindle load has no configured maximum, so its readings are never capped.
            SpindleLoadState = new SpindleFeedStyleStateMachine(config.SpindleLoadOutput, config.SpindleLoadDeltaThreshold, int.MaxValue, ScaledValueSupportType.None) { Enabled = config.SpindleLoadEnable };
            FeedRateOverrideState = new StartEndOverrideStateMachine(config.StartFeedRateOverride, config.EndFeedRateOverride) { Enabled = config.FeedRateOverrideEnable };
            SpindleOverrideState = new StartEndOverrideStateMachine(config.StartSpindleOverride, config.EndSpindleOverride) { Enabled = config.SpindleOverrideEnable };
            RapidOverrideState = new StartEndOverrideStateMachine(config.StartRapidOverride, config.EndRapidOverride) { Enabled = config.RapidOverrideEnable };
        }

        public void InitializeProgramOverride(ref ProgramOverrideConfig config)
        {
            // Replacing the machine forgets any program currently in override without sending that
            // program's end text.
            ProgramOverrideState = new ProgramOverrideStateMachine(config);
        }

        public bool isCycling()
        {
            // The check compares enum values, so any alias of Cycle, such as Running or Executing,
            // counts as cycling.
            return StatusState.CurrentState == MachineState.Cycle;
        }

        public bool isOverride()
        {
            // ProgramOverrideState is null until InitializeProgramOverride runs, so until then
            // this returns false.
            return ProgramOverrideState != null && ProgramOverrideState.IsOverride;
        }

        /// <summary>Forgets the values that only mean something in a cycle (feed, spindle, load, overrides, tool), so they are sent again in the next cycle.</summary>
        public void NonCycleReset()
        {
            FeedRateState.Reset();
            SpindleState.Reset();
            SpindleLoadState.Reset();
            FeedRateOverrideState.Reset();
            SpindleOverrideState.Reset();
            RapidOverrideState.Reset();
            // The tool number is the only counter-style value cleared here; program number, name,
            // part count and line number keep their values until Reset.
            ToolNumberState.Reset();
        }

        /// <summary>
        /// Forgets every value, so everything is sent again once the machine answers. The status stays (e.g. not
        /// responding), so it is not sent again and leaving it sends its end text.
        /// </summary>
        public void Reset()
        {
            NonCycleReset();
            // Macro variables and the program override are not touched, so they keep their last
            // values.
            ProgramNumberState.Reset();
            ProgramNameState.Reset();
            PartCountState.Reset();
            ProgramLineNumberState.Reset();
            // Each signal forgets its level, so the next read sends its High or Low text even if
            // the level has not changed.
            DigitalIOState.ForEach(s => s.Reset());
        }

        private void SetTemplates(object config, MachineState state, string enable, string start, string end)
        {
            // Properties are read by name through reflection. A missing property makes GetProperty
            // return null, so this throws NullReferenceException; a property of another type fails
            // the cast below.
            Func<string, object> read = name => config.GetType().GetProperty(name).GetValue(config, null);
            bool enabled = (bool)read(enable);
            // A disabled state gets an empty string rather than no entry; StatusStateMachine
            // treats both as no text. The indexer overwrites, so loading again replaces the texts
            // instead of throwing.
            StatusState.StateStartResponses[state] = enabled ? (string)read(start) : string.Empty;
            StatusState.StateEndResponses[state] = enabled ? (string)read(end) : string.Empty;
        }

        private static ProgramPartLineStyleStateMachine Value(string start, string end, bool enabled, DeltaSupportType delta)
        {
            return new ProgramPartLineStyleStateMachine(start, end, delta, ScaledValueSupportType.None) { Enabled = enabled };
        }

        private static ProgramPartLineStyleStateMachine Disabled()
        {
            // The placeholder has empty templates and Enabled false, so ChangeStateTo and EndState
            // both return empty text.
            return Value(string.Empty, string.Empty, false, DeltaSupportType.Disabled);
        }
    }
}
