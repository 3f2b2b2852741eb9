namespace MTConnectComponent.Versions.Version1_3
{
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using Predator.CNCService.Plugins.State_Machines;
    using Predator.CNCService.Plugins.Standard_Configurations;

    /// <summary>
    /// A state machine that takes the previous value and a present value and is able to do an edgetype converions state machine.
    /// </summary>
    public class StateMachine
    {
        /// <summary>
        /// The machine configuration for the whole machine.
        /// </summary>
        private readonly MTConnectMachineConfig m_Config;

        /// <summary>
        /// The state machine that is tracking the part count.
        /// </summary>
        private ProgramPartLineStyleStateMachine m_PartCount = null;

        /// <summary>
        /// The state machine that is tracking the program line.
        /// </summary>
        private ProgramPartLineStyleStateMachine m_Program = null;

        /// <summary>
        /// The state machine that is tracking the line number.
        /// </summary>
        private ProgramPartLineStyleStateMachine m_LineNumber = null;

        /// <summary>
        /// The state machine that is tracking the part number.
        /// </summary>
        private ProgramPartLineStyleStateMachine m_PartID = null;

        /// <summary>
        /// The state machine that is tracking the tool number.
        /// </summary>
        private ProgramPartLineStyleStateMachine m_ToolNumber = null;

        /// <summary>
        /// The state machine that is tracking the pallet id.
        /// </summary>
        private ProgramPartLineStyleStateMachine m_PalletID = null;

        /// <summary>
        /// The state machine that is tracking the operator id.
        /// </summary>
        private ProgramPartLineStyleStateMachine m_OperatorID = null;

        /// <summary>
        /// The state machine that is tracking the functional mode of the machine.
        /// </summary>
        private ProgramPartLineStyleStateMachine m_FunctionalMode = null;

        /// <summary>
        /// The state machine that is tracking the end of the primary bar.
        /// </summary>
        private HighLowStateMachine m_EndOfPrimaryBar = null;

        /// <summary>
        /// The state machine that is tracking the end of the auxiliary bar.
        /// </summary>
        private HighLowStateMachine m_EndOfAuxiliaryBar = null;

        /// <summary>
        /// The state machine that is tracking the power state of the power.
        /// </summary>
        private HighLowStateMachine m_PowerState = null;

        /// <summary>
        /// The state machine that is tracking the feedrate.
        /// </summary>
        private SpindleFeedStyleStateMachine m_FeedRateState = null;

        /// <summary>
        /// The state machine that is tracking the spindle.
        /// </summary>
        private SpindleFeedStyleStateMachine m_SpindleState = null;

        /// <summary>
        /// The state machine that is tracks the spindle load on the machine.
        /// </summary>
        private SpindleFeedStyleStateMachine m_SpindleLoadState = null;

        /// <summary>
        /// The override for the feedrate.
        /// </summary>
        private StartEndOverrideStateMachine m_FeedrateOverride = null;

        /// <summary>
        /// The override for the rapid
        /// </summary>
        private StartEndOverrideStateMachine m_RapidOverride = null;

        /// <summary>
        /// The override for the spindle.
        /// </summary>
        private StartEndOverrideStateMachine m_SpindleOverride = null;

        /// <summary>
        /// The machine stat.
        /// </summary>
        private GridStateMachine m_MachineStatus = null;

        /// <summary>
        /// Initializes a new instance of the Version1_3.StateMachine class. 
        /// </summary>
        /// <param name="config">
        /// The configuration for this machine.
        /// </param>
        public StateMachine(MTConnectMachineConfig config)
        {
            // The config is held in a field so the loaders below can take it by ref; every loader
            // reads from this one instance.
            m_Config = config;

            // The grid machine is built before the counters and the other value trackers, and both
            // ChangeState overloads delegate to it.
            m_MachineStatus = new GridStateMachine(ref m_Config);

            // Only the Counters section is passed here, so LoadCounters never sees the spindle,
            // feed or override settings.
            LoadCounters(ref m_Config.Counters);

            LoadFeedrateOverride(ref m_Config);
            LoadRapidOverride(ref m_Config);
            LoadSpindleOverride(ref m_Config);

            // LoadRapid builds the feed rate tracker, not a rapid tracker; rapid is only tracked
            // through its override.
            LoadSpindleLoad(ref m_Config);
            LoadRapid(ref m_Config);
            LoadSpindle(ref m_Config);
        }

        /// <summary>
        /// Load up the Spindle load.
        /// </summary>
        /// <param name="config">
        /// The configuration used to create this.
        /// </param>
        public void LoadSpindleLoad(ref MTConnectMachineConfig config)
        {
            // Spindle load has no configured maximum, so int.MaxValue is passed as the ceiling and
            // no load value is ever capped by it.
            m_SpindleLoadState = new SpindleFeedStyleStateMachine(
                    config.SpindleFeedRapidStatus.SpindleLoadOutput,
                    config.SpindleFeedRapidStatus.SpindleLoadDeltaThreshold,
                    int.MaxValue,
                    ScaledValueSupportType.SupportsScaledValues);

            // The constructor is given SupportsScaledValues, but this line turns scaling off
            // straight after, so spindle load values go through unscaled.
            m_SpindleLoadState.ScaledValueSupport = ScaledValueSupportType.None;
            // Using &= keeps the tracker disabled if its constructor already disabled it; the
            // config flag can only switch it off, never back on.
            m_SpindleLoadState.Enabled &= config.SpindleFeedRapidStatus.SpindleLoadEnable;
        }

        /// <summary>
        /// Load up the spindle settings.
        /// </summary>
        /// <param name="config">
        /// The configuration used to create this.
        /// </param>
        public void LoadSpindle(ref MTConnectMachineConfig config)
        {
            m_SpindleState = new SpindleFeedStyleStateMachine(
                    config.SpindleFeedRapidStatus.SpindleOutput,
                    config.SpindleFeedRapidStatus.SpindleDeltaThreshold,
                    config.SpindleFeedRapidStatus.SpindleMaximum,
                    ScaledValueSupportType.SupportsScaledValues);

            // Scaling is turned off right after construction, so spindle speeds go through
            // unscaled.
            m_SpindleState.ScaledValueSupport = ScaledValueSupportType.None;
            m_SpindleState.Enabled &= config.SpindleFeedRapidStatus.SpindleEnable;
        }

        /// <summary>
        /// Load up the rapid feedrate state.
        /// </summary>
        /// <param name="config">
        /// The configuration to use.
        /// </param>
        private void LoadRapid(ref MTConnectMachineConfig config)
        {
            m_FeedRateState = new SpindleFeedStyleStateMachine(
                    config.SpindleFeedRapidStatus.FeedRateOutput,
                    config.SpindleFeedRapidStatus.FeedRateDeltaThreshold,
                    config.SpindleFeedRapidStatus.FeedRateMaximum,
                    ScaledValueSupportType.SupportsScaledValues);

            // Scaling is turned off right after construction, so feed rates go through unscaled.
            m_FeedRateState.ScaledValueSupport = ScaledValueSupportType.None;
            m_FeedRateState.Enabled &= config.SpindleFeedRapidStatus.FeedRateEnable;
        }

        /// <summary>
        /// Load up the override for the rapid.
        /// </summary>
        /// <param name="config">
        /// The configuration for this machine.
        /// </param>
        private void LoadRapidOverride(ref MTConnectMachineConfig config)
        {
            m_RapidOverride = new StartEndOverrideStateMachine(
                        config.SpindleFeedRapidStatus.StartRapidOverride,
                        config.SpindleFeedRapidStatus.EndRapidOverride);

            // Using &= means the config flag can only disable this override, never re-enable one
            // the constructor left disabled.
            m_RapidOverride.Enabled &= config.SpindleFeedRapidStatus.RapidOverrideEnable;
        }

        /// <summary>
        /// Load the spindle override.
        /// </summary>
        /// <param name="config">
        /// The configuration for this machine.
        /// </param>
        private void LoadSpindleOverride(ref MTConnectMachineConfig config)
        {
            m_SpindleOverride = new StartEndOverrideStateMachine(
                        config.SpindleFeedRapidStatus.StartSpindleOverride,
                        config.SpindleFeedRapidStatus.EndSpindleOverride);

            m_SpindleOverride.Enabled &= config.SpindleFeedRapidStatus.SpindleOverrideEnable;
        }

        /// <summary>
        /// Load up the feedrate override.
        /// </summary>
        /// <param name="config">
        /// The configuration for this machine.
        /// </param>
        private void LoadFeedrateOverride(ref MTConnectMachineConfig config)
        {
            m_FeedrateOverride = new StartEndOverrideStateMachine(
                config.SpindleFeedRapidStatus.StartFeedRateOverride,
                config.SpindleFeedRapidStatus.EndFeedRateOverride);

            m_FeedrateOverride.Enabled &= config.SpindleFeedRapidStatus.FeedRateOverrideEnable;
        }

        /// <summary>
        /// Load up the counters.
        /// </summary>
        /// <param name="countersConfig">
        /// The configuration used to create the counters.
        /// </param>
        private void LoadCounters(ref CountersConfig countersConfig)
        {
            // Part count passes string.Empty where the other counters pass an end template, so it
            // is the only counter built with no end value.
            m_PartCount = new ProgramPartLineStyleStateMachine(countersConfig.PartCount, string.Empty, DeltaSupportType.SupportsDelta, ScaledValueSupportType.SupportsScaledValues);
            // Each counter is ANDed with its enable flag, so a counter the constructor disabled
            // stays off whatever the config says.
            m_PartCount.Enabled &= countersConfig.EnablePartCount;

            m_Program = new ProgramPartLineStyleStateMachine(countersConfig.StartProgramNumber, countersConfig.EndProgramNumber, DeltaSupportType.SupportsDelta, ScaledValueSupportType.SupportsScaledValues);
            m_Program.Enabled &= countersConfig.EnableProgramNumber;

            m_LineNumber = new ProgramPartLineStyleStateMachine(countersConfig.StartLineNumber, countersConfig.EndLineNumber, DeltaSupportType.SupportsDelta, ScaledValueSupportType.SupportsScaledValues);
            m_LineNumber.Enabled &= countersConfig.EnableLineNumber;

            m_PartID = new ProgramPartLineStyleStateMachine(countersConfig.StartPartID, countersConfig.EndPartID, DeltaSupportType.SupportsDelta, ScaledValueSupportType.SupportsScaledValues);
            m_PartID.Enabled &= countersConfig.EnablePartID;

            m_ToolNumber = new ProgramPartLineStyleStateMachine(countersConfig.StartToolNumber, countersConfig.EndToolNumber, DeltaSupportType.SupportsDelta, ScaledValueSupportType.SupportsScaledValues);
            m_ToolNumber.Enabled &= countersConfig.EnableToolNumber;

            m_PalletID = new ProgramPartLineStyleStateMachine(countersConfig.StartPalletID, countersConfig.EndPalletID, DeltaSupportType.SupportsDelta, ScaledValueSupportType.SupportsScaledValues);
            m_PalletID.Enabled &= countersConfig.EnablePalletID;

            m_OperatorID = new ProgramPartLineStyleStateMachine(countersConfig.StartOperatorID, countersConfig.EndOperatorID, DeltaSupportType.SupportsDelta, ScaledValueSupportType.SupportsScaledValues);
            m_OperatorID.Enabled &= countersConfig.EnableOperatorID;

            m_FunctionalMode = new ProgramPartLineStyleStateMachine(countersConfig.StartFunctionalMode, countersConfig.EndFunctionalMode, DeltaSupportType.SupportsDelta, ScaledValueSupportType.SupportsScaledValues);
            m_FunctionalMode.Enabled &= countersConfig.EnableFunctionalMode;

            // The high/low machines are set by plain assignment, not &=, so here the config flag
            // alone decides whether they are enabled.
            m_EndOfPrimaryBar = new HighLowStateMachine();
            m_EndOfPrimaryBar.HighTemplate = countersConfig.HighEndOfPrimaryBar;
            m_EndOfPrimaryBar.LowTemplate = countersConfig.LowEndOfPrimaryBar;
            m_EndOfPrimaryBar.Enabled = countersConfig.EnableEndOfPrimaryBar;

            m_EndOfAuxiliaryBar = new HighLowStateMachine();
            m_EndOfAuxiliaryBar.HighTemplate = countersConfig.HighEndOfAuxiliaryBar;
            m_EndOfAuxiliaryBar.LowTemplate = countersConfig.LowEndOfAuxiliaryBar;
            m_EndOfAuxiliaryBar.Enabled = countersConfig.EnableEndOfAuxiliaryBar;

            m_PowerState = new HighLowStateMachine();
            m_PowerState.HighTemplate = countersConfig.HighPowerState;
            m_PowerState.LowTemplate = countersConfig.LowPowerState;
            m_PowerState.Enabled = countersConfig.EnablePowerState;
        }

        /// <summary>
        /// Change the present state of the machine and all of the state machine.
        /// </summary>
        /// <param name="state">
        /// The state to change this machine to.
        /// </param>
        /// <param name="alarm">
        /// Information about the alarm causing this event.
        /// </param>
        /// <returns>
        /// A report on what happened in the class.
        /// </returns>
        public string ChangeState(MachineState state, IAlarm alarm = null)
        {
            return m_MachineStatus.ChangeStateTo(state, alarm);
        }

        /// <summary>
        /// Change the present state of execute and controller.
        /// </summary>
        /// <param name="exec">
        /// The execution mode.
        /// </param>
        /// <param name="controller">
        /// The controller mode.
        /// </param>
        /// <param name="directions">
        /// Additional logic that can be provided on coordinated modes.
        /// </param>
        /// <returns>
        /// A report on what happened in the class.
        /// </returns>
        public string ChangeState(ExecutionModeEnum exec, ControllerModeEnum controller, List<DirectionEnum?> directions = null)
        {
            return m_MachineStatus.ChangeStateTo(exec, controller, directions);
        }

        /// <summary>
        /// Change the Program to a new value.
        /// </summary>
        /// <param name="newProgramState">
        /// The new program state.
        /// </param>
        /// <returns>
        /// A report on what happened in the class.
        /// </returns>
        public string ChangeProgram(string newProgramState)
        {
            // The literal "UNAVAILABLE" is dropped with an empty report, so the last known program
            // stays current. The match is case-sensitive.
            if (newProgramState == "UNAVAILABLE") return string.Empty;

            return m_Program.ChangeStateTo(newProgramState);
        }

        /// <summary>
        /// Reports a change of pallet ID. "UNAVAILABLE" is ignored and returns an empty report.
        /// </summary>
        public string ChangePalletID(string newPalletID)
        {
            if (newPalletID == "UNAVAILABLE") return string.Empty;

            return m_PalletID.ChangeStateTo(newPalletID);
        }

        /// <summary>
        /// Reports a change of operator ID. "UNAVAILABLE" is ignored and returns an empty report.
        /// </summary>
        public string ChangeOperatorID(string newOperatorID)
        {
            if (newOperatorID == "UNAVAILABLE") return string.Empty;

            return m_OperatorID.ChangeStateTo(newOperatorID);
        }

        /// <summary>
        /// Reports a tool change. The raw string goes to the tracker unparsed, and "UNAVAILABLE" is
        /// ignored.
        /// </summary>
        public string ChangeTool(string newToolState)
        {
            if (newToolState == "UNAVAILABLE") return string.Empty;

            return m_ToolNumber.ChangeStateTo(newToolState);
        }

        /// <summary>
        /// Reports a change in spindle load. "UNAVAILABLE" and text that does not parse as a double
        /// both return an empty report.
        /// </summary>
        public string ChangeSpindleLoad(string newSpindleLoad)
        {
            if (newSpindleLoad == "UNAVAILABLE") return string.Empty;

            double value;
            // TryParse uses the invariant culture, so "12.5" parses as 12.5 whatever the culture
            // of the host machine.
            if (double.TryParse(newSpindleLoad, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out value))
            {
                return m_SpindleLoadState.ChangeStateTo(value);
            }

            // A value that fails to parse is dropped with no report, so the previous load stays
            // current.
            return string.Empty;
        }

        /// <summary>
        /// Change the present state of the FeedRate.
        /// </summary>
        /// <param name="newFeedRate">
        /// The new feedrate.
        /// </param>
        /// <returns>
        /// A report on what happened in the class.
        /// </returns>
        public string ChangeFeedrate(string newFeedRate)
        {
            if (newFeedRate == "UNAVAILABLE") return string.Empty;

            double value;
            if (double.TryParse(newFeedRate, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out value))
            {
                return m_FeedRateState.ChangeStateTo(value);
            }

            return string.Empty;
        }

        /// <summary>
        /// Change the present state of the Spindle.
        /// </summary>
        /// <param name="newSpindleSpeed">
        /// The new spindle speed.
        /// </param>
        /// <returns>
        /// A report on what happened in the class.
        /// </returns>
        public string ChangeSpindleSpeed(string newSpindleSpeed)
        {
            if (newSpindleSpeed == "UNAVAILABLE") return string.Empty;

            double value;
            if (double.TryParse(newSpindleSpeed, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out value))
            {
                return m_SpindleState.ChangeStateTo(value);
            }

            return string.Empty;
        }

        /// <summary>
        /// Reports a change of functional mode. "UNAVAILABLE" is ignored and returns an empty
        /// report.
        /// </summary>
        public string ChangeFunctionalMode(string newFunctionalMode)
        {
            if (newFunctionalMode == "UNAVAILABLE") return string.Empty;

            return m_FunctionalMode.ChangeStateTo(newFunctionalMode);
        }

        /// <summary>
        /// Reports a change at the end of the primary bar. Only "ON", in any case, means true;
        /// every other value means false.
        /// </summary>
        public string ChangeEndOfPrimaryBar(string newEndOfPrimaryBar)
        {
            if (newEndOfPrimaryBar == "UNAVAILABLE") return string.Empty;

            // Any value other than "ON", such as "OFF" or an empty string, is read as false. A
            // null here would throw on ToUpperInvariant.
            var boolState = newEndOfPrimaryBar.ToUpperInvariant() == "ON";
            return m_EndOfPrimaryBar.ChangeStateTo(boolState);
        }

        /// <summary>
        /// Reports a change at the end of the auxiliary bar. Only "ON", in any case, means true;
        /// every other value means false.
        /// </summary>
        public string ChangeEndOfAuxiliaryBar(string newEndOfAuxiliaryBar)
        {
            if (newEndOfAuxiliaryBar == "UNAVAILABLE") return string.Empty;

            // Any value other than "ON" is read as false. A null would throw on ToUpperInvariant.
            var boolState = newEndOfAuxiliaryBar.ToUpperInvariant() == "ON";
            return m_EndOfAuxiliaryBar.ChangeStateTo(boolState);
        }

        /// <summary>
        /// Change the present line number.
        /// </summary>
        /// <param name="newLineNumber">
        /// The state to change the line number to.
        /// </param>
        /// <returns>
        /// A report on what happened in the class.
        /// </returns>
        public string ChangeLineNumber(string newLineNumber)
        {
            if (newLineNumber == "UNAVAILABLE") return string.Empty;

            return m_LineNumber.ChangeStateTo(newLineNumber);
        }

        /// <summary>
        /// Change the present part ID if supported.
        /// </summary>
        /// <param name="newPartID">
        /// The new part ID to change to.
        /// </param>
        /// <returns>
        /// A report on what happened in the class.
        /// </returns>
        public string ChangePartID(string newPartID)
        {
            if (newPartID == "UNAVAILABLE") return string.Empty;

            return m_PartID.ChangeStateTo(newPartID);
        }

        /// <summary>
        /// Change the present part count if supported.
        /// </summary>
        /// <param name="newPartCount">
        /// The new part count to change to.
        /// </param>
        /// <returns>
        /// A report on what happened in the class.
        /// </returns>
        public string ChangePartCount(string newPartCount)
        {
            if (newPartCount == "UNAVAILABLE") return string.Empty;

            // The part count goes through as the raw string; the tracker was built with
            // SupportsDelta, and that is what it works with.
            return m_PartCount.ChangeStateTo(newPartCount);
        }

        /// <summary>
        /// Change the feedrate override if supported.
        /// </summary>
        /// <param name="feedrateOverride">
        /// The new feedrate override.
        /// </param>
        /// <returns>
        /// A report on what happened in the class.
        /// </returns>
        public string ChangeFeedrateOverride(string feedrateOverride)
        {
            if (feedrateOverride == "UNAVAILABLE") return string.Empty;

            double num;
            if (double.TryParse(feedrateOverride, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out num))
            {
                // The cast to short truncates toward zero, so "99.9" becomes 99. Values outside
                // the short range do not give a meaningful result.
                return m_FeedrateOverride.ChangeStateTo((short)num);
            }

            return string.Empty;
        }

        /// <summary>
        /// Change the spindle override if supported.
        /// </summary>
        /// <param name="spindleOverride">
        /// The state to change this machine to.
        /// </param>
        /// <returns>
        /// A report on what happened in the class.
        /// </returns>
        public string ChangeSpindleOverride(string spindleOverride)
        {
            if (spindleOverride == "UNAVAILABLE") return string.Empty;

            double num;
            if (double.TryParse(spindleOverride, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out num))
            {
                // The same truncating cast applies, so a spindle override of "120.7" becomes 120.
                return m_SpindleOverride.ChangeStateTo((short)num);
            }

            return string.Empty;
        }

        /// <summary>
        /// Change the rapid override if supported.
        /// </summary>
        /// <param name="rapidOverride">
        /// The state to change this machine to.
        /// </param>
        /// <returns>
        /// A report on what happened in the class.
        /// </returns>
        public string ChangeRapidOverride(string rapidOverride)
        {
            if (rapidOverride == "UNAVAILABLE") return string.Empty;

            double num;
            if (double.TryParse(rapidOverride, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out num))
            {
                // The same truncating cast applies, so a rapid override of "50.5" becomes 50.
                return m_RapidOverride.ChangeStateTo((short)num);
            }

            return string.Empty;

        }

        /// <summary>
        /// Reports a change of power state. Only "ON", in any case, means true, and "UNAVAILABLE"
        /// is ignored.
        /// </summary>
        public string ChangePowerState(string newPowerState)
        {
            if (newPowerState == "UNAVAILABLE") return string.Empty;

            // Any value other than "ON" counts as power off. A null would throw on
            // ToUpperInvariant.
            var boolState = newPowerState.ToUpperInvariant() == "ON";

            return m_PowerState.ChangeStateTo(boolState);
        }
    }
}
