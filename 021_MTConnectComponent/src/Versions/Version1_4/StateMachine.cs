using System;
using System.Collections.Generic;
using System.Globalization;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.State_Machines;
using MTConnectComponent.Versions.Version1_2;

namespace MTConnectComponent.Versions.Version1_4
{
    /// <summary>
    /// A class that encapsulates all of the implemented instrument state machines
    /// </summary>
    public class StateMachine
    {
        #region Implementation Data

        /// <summary>
        /// Readings equal to this exact string are dropped before they reach any instrument
        /// machine, so they never change the stored state. The comparison is case-sensitive.
        /// </summary>
        private const string UNAVAILABLE = "UNAVAILABLE";
        /// <summary>
        /// ON/OFF readings are upper-cased before comparison, so "on" and "On" also count as high.
        /// Any other text, including "OFF", counts as low.
        /// </summary>
        private const string ON = "ON";

        private readonly MTConnectMachineConfig m_Config;

        private ProgramPartLineStyleStateMachine m_PartCount;
        private ProgramPartLineStyleStateMachine m_Program;
        private ProgramPartLineStyleStateMachine m_LineNumber;
        private ProgramPartLineStyleStateMachine m_LineLabel;
        private ProgramPartLineStyleStateMachine m_PartID;
        private ProgramPartLineStyleStateMachine m_ToolNumber;
        private ProgramPartLineStyleStateMachine m_LengthOffset;
        private ProgramPartLineStyleStateMachine m_RadialOffset;
        private ProgramPartLineStyleStateMachine m_WorkOffset;
        private ProgramPartLineStyleStateMachine m_PalletID;
        private ProgramPartLineStyleStateMachine m_WorkHoldingID;
        private ProgramPartLineStyleStateMachine m_OperatorID;
        private ProgramPartLineStyleStateMachine m_MaintenanceID;
        private ProgramPartLineStyleStateMachine m_SetupID;
        private ProgramPartLineStyleStateMachine m_Material;
        private ProgramPartLineStyleStateMachine m_FunctionalMode;
        private HighLowStateMachine m_EndOfPrimaryBar;
        private HighLowStateMachine m_EndOfAuxiliaryBar;
        private HighLowStateMachine m_LinePower;
        private HighLowStateMachine m_ControlPower;
        private HighLowStateMachine m_Loaded;
        private HighLowStateMachine m_Working;
        private HighLowStateMachine m_Operating;
        private HighLowStateMachine m_Powered;

        private SpindleFeedStyleStateMachine m_FeedRateState;
        private SpindleFeedStyleStateMachine m_SpindleState;
        private SpindleFeedStyleStateMachine m_SpindleLoadState;

        private StartEndOverrideStateMachine m_FeedrateOverride;
        private StartEndOverrideStateMachine m_RapidOverride;
        private StartEndOverrideStateMachine m_SpindleOverride;

        /// <summary>
        /// The operating mode and execution grid is built from the whole configuration, not from
        /// the counters section alone.
        /// </summary>
        private GridStateMachine m_MachineStatus;
        #endregion Implementation Data

        #region Constructors

        /// <summary>
        /// Constructor for the StateMachine class
        /// </summary>
        /// <param name="config">The machine configuration</param>
        public StateMachine(MTConnectMachineConfig config)
        {
            // Each loader below reads its section of this configuration once. Changes made to the
            // configuration later are not picked up.
            m_Config = config;

            // The configuration is passed by reference, so the callee may rebind m_Config.
            m_MachineStatus = new GridStateMachine(ref m_Config);

            // The order of the loaders does not matter, because each one sets only its own fields.
            LoadCounters(ref m_Config.Counters);
            LoadFeedrateOverride(ref m_Config);
            LoadRapidOverride(ref m_Config);
            LoadSpindleOverride(ref m_Config);
            LoadSpindleLoad(ref m_Config);
            // Despite its name, this loader builds the feed-rate machine.
            LoadRapid(ref m_Config);
            LoadSpindle(ref m_Config);
        }

        #endregion Constructors

        #region Methods

        /// <summary>
        /// Initializes all of the state machines that track spindle state
        /// </summary>
        public void LoadSpindleLoad(ref MTConnectMachineConfig config)
        {
            // Spindle load
            m_SpindleLoadState = new SpindleFeedStyleStateMachine(config.SpindleFeedRapidStatus.SpindleLoadOutput,
                config.SpindleFeedRapidStatus.SpindleLoadDeltaThreshold,
                Int32.MaxValue,
                ScaledValueSupportType.Full);

            // The constructor is given Full scaling support, and it is then overridden to None.
            // Raw readings are therefore reported unscaled.
            m_SpindleLoadState.ScaledValueSupport = ScaledValueSupportType.None;

            // The configuration switch can only turn the machine off. If the machine disables
            // itself in its constructor, it stays disabled.
            m_SpindleLoadState.Enabled = m_SpindleLoadState.Enabled &&
                                         config.SpindleFeedRapidStatus.SpindleLoadEnable;
        }

        /// <summary>
        /// Initializes all of the state machines that track spindle state
        /// </summary>
        public void LoadSpindle(ref MTConnectMachineConfig config)
        {
            m_SpindleState = new SpindleFeedStyleStateMachine(config.SpindleFeedRapidStatus.SpindleOutput,
                config.SpindleFeedRapidStatus.SpindleDeltaThreshold,
                config.SpindleFeedRapidStatus.SpindleMaximum,
                ScaledValueSupportType.Full);

            // Spindle speed is reported without scaling, as is spindle load.
            m_SpindleState.ScaledValueSupport = ScaledValueSupportType.None;

            // The configured maximum and delta threshold come from the same spindle section as the
            // enable flag.
            m_SpindleState.Enabled = m_SpindleState.Enabled &&
                                     config.SpindleFeedRapidStatus.SpindleEnable;
        }

        /// <summary>
        /// Initializes all of the state machines that track feedrate related state
        /// </summary>
        private void LoadRapid(ref MTConnectMachineConfig config)
        {
            m_FeedRateState = new SpindleFeedStyleStateMachine(config.SpindleFeedRapidStatus.FeedRateOutput,
                config.SpindleFeedRapidStatus.FeedRateDeltaThreshold,
                config.SpindleFeedRapidStatus.FeedRateMaximum,
                ScaledValueSupportType.Full);

            // Feed rate is reported unscaled.
            m_FeedRateState.ScaledValueSupport = ScaledValueSupportType.None;

            m_FeedRateState.Enabled = m_FeedRateState.Enabled &&
                                      config.SpindleFeedRapidStatus.FeedRateEnable;
        }

        /// <summary>
        /// Initializes all of the state machines that track rapid override state
        /// </summary>
        private void LoadRapidOverride(ref MTConnectMachineConfig config)
        {
            // The override machines receive start and end templates, and have no threshold or
            // maximum.
            m_RapidOverride = new StartEndOverrideStateMachine(config.SpindleFeedRapidStatus.StartRapidOverride,
                config.SpindleFeedRapidStatus.EndRapidOverride);

            // Both the machine's own Enabled state and the configuration flag must be true.
            m_RapidOverride.Enabled = m_RapidOverride.Enabled &&
                                      config.SpindleFeedRapidStatus.RapidOverrideEnable;
        }

        /// <summary>
        /// Initializes all of the state machines that track spindle override state
        /// </summary>
        private void LoadSpindleOverride(ref MTConnectMachineConfig config)
        {
            m_SpindleOverride = new StartEndOverrideStateMachine(config.SpindleFeedRapidStatus.StartSpindleOverride,
                config.SpindleFeedRapidStatus.EndSpindleOverride);

            m_SpindleOverride.Enabled = m_SpindleOverride.Enabled &&
                                        config.SpindleFeedRapidStatus.SpindleOverrideEnable;
        }

        /// <summary>
        /// Initializes all of the state machines that tracks feedrate override related state
        /// </summary>
        private void LoadFeedrateOverride(ref MTConnectMachineConfig config)
        {
            m_FeedrateOverride = new StartEndOverrideStateMachine(config.SpindleFeedRapidStatus.StartFeedRateOverride,
                config.SpindleFeedRapidStatus.EndFeedRateOverride);

            m_FeedrateOverride.Enabled = m_FeedrateOverride.Enabled &&
                                         config.SpindleFeedRapidStatus.FeedRateOverrideEnable;
        }

        /// <summary>
        /// Initializes all of the state machines that track counters state
        /// </summary>
        private void LoadCounters(ref CountersConfig countersConfig)
        {
            // Part count takes only a start template. An empty string is passed as the end
            // template.
            m_PartCount = new ProgramPartLineStyleStateMachine(countersConfig.PartCount, string.Empty,
                                                               DeltaSupportType.Full,
                                                               ScaledValueSupportType.Full);

            // Every counter and ID follows the same rule: both its own Enabled state and its
            // configuration flag must be true.
            m_PartCount.Enabled = m_PartCount.Enabled && countersConfig.EnablePartCount;

            m_Program = new ProgramPartLineStyleStateMachine(countersConfig.StartProgramNumber, countersConfig.EndProgramNumber,
                                                             DeltaSupportType.Full,
                                                             ScaledValueSupportType.Full);

            m_Program.Enabled = m_Program.Enabled && countersConfig.EnableProgramNumber;

            m_LineNumber = new ProgramPartLineStyleStateMachine(countersConfig.StartLineNumber, countersConfig.EndLineNumber,
                                                                DeltaSupportType.Full,
                                                                ScaledValueSupportType.Full);
            m_LineNumber.Enabled = m_LineNumber.Enabled && countersConfig.EnableLineNumber;

            m_LineLabel = new ProgramPartLineStyleStateMachine(countersConfig.StartLineLabel, countersConfig.EndLineLabel,
                                                               DeltaSupportType.Full,
                                                               ScaledValueSupportType.Full);

            m_LineLabel.Enabled = m_LineLabel.Enabled && countersConfig.EnableLineLabel;
            m_WorkHoldingID = new ProgramPartLineStyleStateMachine(countersConfig.StartWorkHoldingID, countersConfig.EndWorkHoldingID,
                                                                   DeltaSupportType.Full,
                                                                   ScaledValueSupportType.Full);

            m_WorkHoldingID.Enabled = m_WorkHoldingID.Enabled && countersConfig.EnableWorkHoldingID;
            m_PartID = new ProgramPartLineStyleStateMachine(countersConfig.StartPartID, countersConfig.EndPartID,
                                                            DeltaSupportType.Full,
                                                            ScaledValueSupportType.Full);

            m_PartID.Enabled = m_PartID.Enabled && countersConfig.EnablePartID;

            m_ToolNumber = new ProgramPartLineStyleStateMachine(countersConfig.StartToolNumber,
                                                                countersConfig.EndToolNumber,
                                                                DeltaSupportType.Full,
                                                                ScaledValueSupportType.Full);
            m_ToolNumber.Enabled = m_ToolNumber.Enabled && countersConfig.EnableToolNumber;
            m_LengthOffset = new ProgramPartLineStyleStateMachine(countersConfig.StartLengthOffset,
                                                                  countersConfig.EndLengthOffset,
                                                                  DeltaSupportType.Full,
                                                                  ScaledValueSupportType.Full);

            // The length, diameter and work offsets switch scaling off after construction. The
            // other counters keep Full scaling.
            m_LengthOffset.ScaledValueSupport = ScaledValueSupportType.None;

            m_LengthOffset.Enabled = m_LengthOffset.Enabled && countersConfig.EnableLengthOffset;

            // The diameter offset settings of the configuration are used to drive the radial
            // offset machine.
            m_RadialOffset = new ProgramPartLineStyleStateMachine(countersConfig.StartDiameterOffset,
                                                                  countersConfig.EndDiameterOffset,
                                                                  DeltaSupportType.Full,
                                                                  ScaledValueSupportType.Full);

            m_RadialOffset.ScaledValueSupport = ScaledValueSupportType.None;

            m_RadialOffset.Enabled = m_RadialOffset.Enabled && countersConfig.EnableDiameterOffset;

            m_WorkOffset = new ProgramPartLineStyleStateMachine(countersConfig.StartWorkOffset, countersConfig.EndWorkOffset,
                                                                DeltaSupportType.Full,
                                                                ScaledValueSupportType.Full);

            m_WorkOffset.ScaledValueSupport = ScaledValueSupportType.None;

            m_WorkOffset.Enabled = m_WorkOffset.Enabled && countersConfig.EnableWorkOffset;
            m_PalletID = new ProgramPartLineStyleStateMachine(countersConfig.StartPalletID, countersConfig.EndPalletID,
                                                              DeltaSupportType.Full,
                                                              ScaledValueSupportType.Full);

            m_PalletID.Enabled = m_PalletID.Enabled && countersConfig.EnablePalletID;
            m_OperatorID = new ProgramPartLineStyleStateMachine(countersConfig.StartOperatorID, countersConfig.EndOperatorID,
                                                                DeltaSupportType.Full,
                                                                ScaledValueSupportType.Full);

            m_OperatorID.Enabled = m_OperatorID.Enabled && countersConfig.EnableOperatorID;
            m_MaintenanceID = new ProgramPartLineStyleStateMachine(countersConfig.StartMaintenanceID, countersConfig.EndMaintenanceID,
                                                                   DeltaSupportType.Full,
                                                                   ScaledValueSupportType.Full);

            m_MaintenanceID.Enabled = m_MaintenanceID.Enabled && countersConfig.EnableMaintenanceID;
            m_SetupID = new ProgramPartLineStyleStateMachine(countersConfig.StartSetupID, countersConfig.EndSetupID,
                                                             DeltaSupportType.Full,
                                                             ScaledValueSupportType.Full);

            m_SetupID.Enabled = m_SetupID.Enabled && countersConfig.EnableSetupID;
            m_Material = new ProgramPartLineStyleStateMachine(countersConfig.StartMaterial, countersConfig.EndMaterial,
                                                              DeltaSupportType.Full,
                                                              ScaledValueSupportType.Full);

            m_Material.Enabled = m_Material.Enabled && countersConfig.EnableMaterial;
            m_FunctionalMode = new ProgramPartLineStyleStateMachine(countersConfig.StartFunctionalMode,
                                                                    countersConfig.EndFunctionalMode,
                                                                    DeltaSupportType.Full,
                                                                    ScaledValueSupportType.Full);

            m_FunctionalMode.Enabled = m_FunctionalMode.Enabled && countersConfig.EnableFunctionalMode;

            // "HIGH" "LOW" config state variables
            m_Loaded = new HighLowStateMachine();
            m_Loaded.HighTemplate = countersConfig.HighLoaded;
            m_Loaded.LowTemplate = countersConfig.LowLoaded;
            m_Loaded.Enabled = countersConfig.EnableLoaded;

            m_Working = new HighLowStateMachine();
            m_Working.HighTemplate = countersConfig.HighWorking;
            m_Working.LowTemplate = countersConfig.LowWorking;
            m_Working.Enabled = countersConfig.EnableWorking;

            m_Operating = new HighLowStateMachine();
            m_Operating.HighTemplate = countersConfig.HighOperating;
            m_Operating.LowTemplate = countersConfig.LowOperating;
            m_Operating.Enabled = countersConfig.EnableOperating;

            m_Powered = new HighLowStateMachine();
            m_Powered.HighTemplate = countersConfig.HighPowered;
            m_Powered.LowTemplate = countersConfig.LowPowered;
            m_Powered.Enabled = countersConfig.EnablePowered;

            m_EndOfPrimaryBar = new HighLowStateMachine();
            m_EndOfPrimaryBar.HighTemplate = countersConfig.HighEndOfPrimaryBar;
            m_EndOfPrimaryBar.LowTemplate = countersConfig.LowEndOfPrimaryBar;
            m_EndOfPrimaryBar.Enabled = countersConfig.EnableEndOfPrimaryBar;

            m_EndOfAuxiliaryBar = new HighLowStateMachine();
            m_EndOfAuxiliaryBar.HighTemplate = countersConfig.HighEndOfAuxiliaryBar;
            m_EndOfAuxiliaryBar.LowTemplate = countersConfig.LowEndOfAuxiliaryBar;
            m_EndOfAuxiliaryBar.Enabled = countersConfig.EnableEndOfAuxiliaryBar;

            m_LinePower = new HighLowStateMachine();
            m_LinePower.HighTemplate = countersConfig.HighLinePower;
            m_LinePower.LowTemplate = countersConfig.LowLinePower;
            m_LinePower.Enabled = countersConfig.EnableLinePower;

            m_ControlPower = new HighLowStateMachine();
            m_ControlPower.HighTemplate = countersConfig.HighControlPower;
            m_ControlPower.LowTemplate = countersConfig.LowControlPower;
            m_ControlPower.Enabled = countersConfig.EnableControlPower;
        }

        /// <summary>
        /// Alarm-bearing machine states are passed to the grid machine. The alarm is optional.
        /// </summary>
        public string ChangeState(MachineState state, IAlarm alarm = null)
        {
            return m_MachineStatus.ChangeStateTo(state, alarm);
        }

        /// <summary>
        /// Controller and execution changes, with optional axis directions, are passed to the grid
        /// machine unchanged.
        /// </summary>
        public String ChangeState(ExecutionModeEnum exec, ControllerModeEnum controller, List<DirectionEnum?> directions = null)
        {
            return m_MachineStatus.ChangeStateTo(exec,controller,directions);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newProgramState">The new program state to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeProgram(string newProgramState)
        {
            // Only the exact "UNAVAILABLE" text is filtered here. Any other text, including empty
            // text, reaches the machine.
            if (newProgramState == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_Program.ChangeStateTo(newProgramState);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newPalletID">The new palletID to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangePalletID(string newPalletID)
        {
            if (newPalletID == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_PalletID.ChangeStateTo(newPalletID);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newWorkHoldingID">The new WorkHoldingID to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeWorkHoldingID(string newWorkHoldingID)
        {
            if (newWorkHoldingID == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_WorkHoldingID.ChangeStateTo(newWorkHoldingID);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to Operating state
        /// </summary>
        /// <param name="newOperating">The new operating state to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeOperating(string newOperating)
        {
            if (newOperating == UNAVAILABLE)
            {
                return String.Empty;
            }

            // A null reading would throw here, because ToUpperInvariant is called on it with no
            // null check.
            Boolean bOperating = (newOperating.ToUpperInvariant() == ON);

            return m_Operating.ChangeStateTo(bOperating);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to Working state
        /// </summary>
        /// <param name="newWorking">The new Working state to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeWorking(string newWorking)
        {
            if (newWorking == UNAVAILABLE)
            {
                return String.Empty;
            }

            Boolean bWorking = (newWorking.ToUpperInvariant() == ON);

            return m_Working.ChangeStateTo(bWorking);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to Spindle Loaded state
        /// </summary>
        /// <param name="newLoaded">The new Loaded state to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeLoaded(string newLoaded)
        {
            if (newLoaded == UNAVAILABLE)
            {
                return String.Empty;
            }

            Boolean bLoaded = (newLoaded.ToUpperInvariant() == ON);

            return m_Loaded.ChangeStateTo(bLoaded);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newOperatorID">The new OperatorID to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeOperatorID(string newOperatorID)
        {
            if (newOperatorID == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_OperatorID.ChangeStateTo(newOperatorID);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to End of Primary Bar State
        /// </summary>
        /// <param name="newEndOfPrimaryBar">The new End of Primary Bar State to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeEndOfPrimaryBar(string newEndOfPrimaryBar)
        {
            if (newEndOfPrimaryBar == UNAVAILABLE)
            {
                return String.Empty;
            }

            Boolean bEndOfPrimaryBar = (newEndOfPrimaryBar.ToUpperInvariant() == ON);

            return m_EndOfPrimaryBar.ChangeStateTo(bEndOfPrimaryBar);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to Line Power
        /// </summary>
        /// <param name="newLinePower">The new Line Power to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeLinePower(string newLinePower)
        {
            if (newLinePower == UNAVAILABLE)
            {
                return String.Empty;
            }

            Boolean bLinePower = (newLinePower.ToUpperInvariant() == ON);

            return m_LinePower.ChangeStateTo(bLinePower);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to Control Power
        /// </summary>
        /// <param name="newControlPower">The new ControlPower to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeControlPower(string newControlPower)
        {
            if (newControlPower == UNAVAILABLE)
            {
                return String.Empty;
            }

            Boolean bControlPower = (newControlPower.ToUpperInvariant() == ON);

            return m_ControlPower.ChangeStateTo(bControlPower);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to End of Auxiliary Bar State
        /// </summary>
        /// <param name="newEndOfAuxiliaryBar">The new End of Auxiliary Bar State to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeEndOfAuxiliaryBar(string newEndOfAuxiliaryBar)
        {
            if (newEndOfAuxiliaryBar == UNAVAILABLE)
            {
                return String.Empty;
            }

            Boolean bEndOfAuxiliaryBar = (newEndOfAuxiliaryBar.ToUpperInvariant() == ON);

            return m_EndOfAuxiliaryBar.ChangeStateTo(bEndOfAuxiliaryBar);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to Powered state
        /// </summary>
        /// <param name="newPowered">The new Powered state to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangePowered(string newPowered)
        {
            if (newPowered == UNAVAILABLE)
            {
                return String.Empty;
            }

            Boolean bPowered = (newPowered.ToUpperInvariant() == ON);

            return m_Powered.ChangeStateTo(bPowered);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newFunctionalMode">The new FunctionalMode to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeFunctionalMode(string newFunctionalMode)
        {
            if (newFunctionalMode == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_FunctionalMode.ChangeStateTo(newFunctionalMode);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newRadialOffset">The new Radial Offset to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeRadialOffset(string newRadialOffset)
        {
            if (newRadialOffset == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_RadialOffset.ChangeStateTo(newRadialOffset);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newLengthOffset">The new Length Offset to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeLengthOffset(string newLengthOffset)
        {
            if (newLengthOffset == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_LengthOffset.ChangeStateTo(newLengthOffset);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newWorkOffset">The new Work Offset to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeWorkOffset(string newWorkOffset)
        {
            if (newWorkOffset == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_WorkOffset.ChangeStateTo(newWorkOffset);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newMaterial">The new Material to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeMaterial(string newMaterial)
        {
            if (newMaterial == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_Material.ChangeStateTo(newMaterial);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newMaintenanceID">The new MaintenanceID to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeMaintenanceID(string newMaintenanceID)
        {
            if (newMaintenanceID == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_MaintenanceID.ChangeStateTo(newMaintenanceID);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newSetupID">The new SetupID to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeSetupID(string newSetupID)
        {
            if (newSetupID == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_SetupID.ChangeStateTo(newSetupID);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newToolState">The new Tool to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeTool(string newToolState)
        {
            if (newToolState == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_ToolNumber.ChangeStateTo(newToolState);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate specifically to spindle load state
        /// </summary>
        /// <param name="newSpindleLoad">The new spindle load state to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeSpindleLoad(string newSpindleLoad)
        {
            if (newSpindleLoad == UNAVAILABLE)
            {
                return String.Empty;
            }

            Double dNewSpindleLoad;

            // Double.TryParse uses the invariant culture, as the agent writes numbers with a dot.
            // Text that cannot be parsed produces no response, and the machine state is left as
            // it was.
            if (Double.TryParse(newSpindleLoad, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out dNewSpindleLoad))
            {
                return m_SpindleLoadState.ChangeStateTo(dNewSpindleLoad);
            }
            else
            {
                return String.Empty;
            }
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate specifically to spindle feedrate state
        /// </summary>
        /// <param name="newFeedRate">The new spindle feedrate state to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeFeedrate(string newFeedRate)
        {
            if (newFeedRate == UNAVAILABLE)
            {
                return String.Empty;
            }

            Double dNewRate;

            // Non-numeric feed-rate text is ignored rather than reported.
            if (Double.TryParse(newFeedRate, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out dNewRate))
            {
                return m_FeedRateState.ChangeStateTo(dNewRate);
            }
            else
            {
                return String.Empty;
            }
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate specifically to spindle speed state
        /// </summary>
        /// <param name="newSpindleSpeed">The new spindle speed state to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeSpindleSpeed(string newSpindleSpeed)
        {
            if (newSpindleSpeed == UNAVAILABLE)
            {
                return String.Empty;
            }

            Double dNewSpindleSpeed;

            // Non-numeric spindle speed text is ignored, so the last stored speed is kept.
            if (Double.TryParse(newSpindleSpeed, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out dNewSpindleSpeed))
            {
                return m_SpindleState.ChangeStateTo(dNewSpindleSpeed);
            }
            else
            {
                return String.Empty;
            }
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newLineNumber">The new line number to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeLineNumber(string newLineNumber)
        {
            if (newLineNumber == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_LineNumber.ChangeStateTo(newLineNumber);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newLineLabel">The new line label to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeLineLabel(string newLineLabel)
        {
            if (newLineLabel == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_LineLabel.ChangeStateTo(newLineLabel);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newPartID">The new part ID to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangePartID(string newPartID)
        {
            if (newPartID == UNAVAILABLE)
            {
                return String.Empty;
            }

            return m_PartID.ChangeStateTo(newPartID);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate to part counters
        /// </summary>
        /// <param name="newPartCount">The new part counter to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangePartCount(string newPartCount)
        {
            if (newPartCount == UNAVAILABLE)
            {
                return String.Empty;
            }

            // Part count text is passed through unparsed. Any numeric handling happens inside the
            // machine.
            return m_PartCount.ChangeStateTo(newPartCount);
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate specifically to feedrate override state
        /// </summary>
        /// <param name="feedrateOverride">The new feedrate override state to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeFeedrateOverride(string feedrateOverride)
        {
            if (feedrateOverride == UNAVAILABLE)
            {
                return String.Empty;
            }

            Double dNewFeedrateOverride;

            if (Double.TryParse(feedrateOverride, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out dNewFeedrateOverride))
            {
                // The cast to Int16 truncates toward zero, so 99.9 becomes 99. Values outside the
                // Int16 range are not checked, and in an unchecked context they wrap.
                return m_FeedrateOverride.ChangeStateTo((Int16)dNewFeedrateOverride);
            }
            else
            {
                return String.Empty;
            }
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate specifically to spindle override state
        /// </summary>
        /// <param name="spindleOverride">The new spindle override state to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeSpindleOverride(string spindleOverride)
        {
            if (spindleOverride == UNAVAILABLE)
            {
                return String.Empty;
            }

            Double dNewSpindleOverride;

            if (Double.TryParse(spindleOverride, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out dNewSpindleOverride))
            {
                // The fraction is truncated before comparison, so 100.4 and 100.0 count as the
                // same override.
                return m_SpindleOverride.ChangeStateTo((Int16)dNewSpindleOverride);
            }
            else
            {
                return String.Empty;
            }
        }

        /// <summary>
        /// Changes the state of any instrument machines that relate specifically to Rapid override state
        /// </summary>
        /// <param name="rapidOverride">The new rapid override state to change to</param>
        /// <returns>Response if there was a state change</returns>
        public string ChangeRapidOverride(string rapidOverride)
        {
            if (rapidOverride == UNAVAILABLE)
            {
                return String.Empty;
            }

            Double dNewRapidOverride;

            if (Double.TryParse(rapidOverride, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out dNewRapidOverride))
            {
                // The rapid override is truncated to Int16 in the same way as the other overrides.
                return m_RapidOverride.ChangeStateTo((Int16)dNewRapidOverride);
            }
            else
            {
                return String.Empty;
            }
        }

        #endregion Methods
    }
}
