/*
 * Turns raw machine readings into output text by sending each kind of value to its own state
 * machine, all built once from a single MTConnectMachineConfig in the constructor. Each Change*
 * method takes the raw reading and returns "" for the exact string "UNAVAILABLE" or for a numeric
 * reading that does not parse. Otherwise it returns whatever text its machine produces for the
 * transition. Execution and controller modes are looked up in a 4 by 5 grid of configured
 * responses and merged with a shared status machine. The status machine's current state decides
 * whether a mode report stands alone, follows the status machine's own transition text, or is
 * dropped as a repeat.
 */
using System;
using System.Globalization;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.State_Machines;

namespace MTConnectComponent.Versions.Version1_2
{
    /// <summary>
    /// Not thread-safe by construction: every Change* call reads and writes shared fields without
    /// locking, so callers feed it one reading at a time.
    /// </summary>
    public class StateMachine
    {
        /// <summary>
        /// One text-template machine per counter or identifier reading, each fed the raw string
        /// unchanged by its Change* method.
        /// </summary>
        private ProgramPartLineStyleStateMachine m_PartCount;
        private ProgramPartLineStyleStateMachine m_Program;
        private ProgramPartLineStyleStateMachine m_LineNumber;
        private ProgramPartLineStyleStateMachine m_PartID;
        private ProgramPartLineStyleStateMachine m_ToolNumber;
        private ProgramPartLineStyleStateMachine m_PalletID;
        private ProgramPartLineStyleStateMachine m_OperatorID;

        private HighLowStateMachine m_PowerState;

        /// <summary>
        /// Numeric machines fed parsed doubles; each has a delta threshold and a maximum from the
        /// config.
        /// </summary>
        private SpindleFeedStyleStateMachine m_FeedRateState;
        private SpindleFeedStyleStateMachine m_SpindleState;
        private SpindleFeedStyleStateMachine m_SpindleLoadState;

        /// <summary>
        /// Override machines fed the parsed value truncated to short.
        /// </summary>
        private StartEndOverrideStateMachine m_FeedrateOverride;
        private StartEndOverrideStateMachine m_RapidOverride;
        private StartEndOverrideStateMachine m_SpindleOverride;

        /// <summary>
        /// Configured mode responses indexed as [execution mode, controller mode]: 4 rows for
        /// Ready, Active, Interrupted, Stopped and 5 columns for Auto, Manual, MDI, SemiAuto,
        /// FeedHold.
        /// </summary>
        private readonly string[,] m_ResponseMatrix = new string[4, 5];
        /// <summary>
        /// The last reported mode pair, compared against each new pair to suppress repeats; Invalid
        /// means nothing is held.
        /// </summary>
        private ControllerModeEnum m_CurrentControllerMode = ControllerModeEnum.Invalid;
        private ExecutionModeEnum m_CurrentExecutionMode = ExecutionModeEnum.Invalid;
        /// <summary>
        /// Tracks connection, alarm and productive status; ChangeState reads its CurrentState to
        /// pick a branch.
        /// </summary>
        private readonly StatusStateMachine m_MachineStatus = new StatusStateMachine();
        private readonly MTConnectMachineConfig m_Config;  

        public StateMachine(MTConnectMachineConfig config)
        {
            m_Config = config;

            // The grid must be loaded before any ChangeState(ExecutionModeEnum,
            // ControllerModeEnum) call, since that method reads it without checking.
            LoadResponseMatrix(ref m_Config.Grid1_2Config);
            LoadStartEndStatus(ref m_Config);

            LoadCounters(ref m_Config.Counters);


            LoadFeedrateOverride(ref m_Config);
            LoadRapidOverride(ref m_Config);
            LoadSpindleOverride(ref m_Config);

            LoadSpindleLoad(ref m_Config);
            LoadRapid(ref m_Config);
            LoadSpindle(ref m_Config);
        }

        public void LoadSpindleLoad(ref MTConnectMachineConfig config)
        {
            // Int32.MaxValue is passed as the maximum, so spindle load has no configured ceiling,
            // unlike spindle speed and feed rate.
            m_SpindleLoadState = new SpindleFeedStyleStateMachine(config.SpindleFeedRapidStatus.SpindleLoadOutput,
                                                                    config.SpindleFeedRapidStatus.SpindleLoadDeltaThreshold, Int32.MaxValue, ScaledValueSupportType.Automatic);

            // The constructor receives Automatic, but scaling is then overridden to None.
            m_SpindleLoadState.ScaledValueSupport = ScaledValueSupportType.None;
            // The &= lets the config only switch a machine off; it cannot re-enable one whose
            // constructor left Enabled false.
            m_SpindleLoadState.Enabled &= config.SpindleFeedRapidStatus.SpindleLoadEnable;
        }

        public void LoadSpindle(ref MTConnectMachineConfig config)
        {
            m_SpindleState = new SpindleFeedStyleStateMachine(  config.SpindleFeedRapidStatus.SpindleOutput,
                                                                config.SpindleFeedRapidStatus.SpindleDeltaThreshold, 
                                                                config.SpindleFeedRapidStatus.SpindleMaximum, ScaledValueSupportType.Automatic);

            m_SpindleState.ScaledValueSupport = ScaledValueSupportType.None;
            m_SpindleState.Enabled &= config.SpindleFeedRapidStatus.SpindleEnable;
        }

        /// <summary>
        /// Fills m_FeedRateState from the FeedRate settings; ChangeFeedrate is the method that
        /// feeds it.
        /// </summary>
        private void LoadRapid(ref MTConnectMachineConfig config)
        {
            m_FeedRateState = new SpindleFeedStyleStateMachine(config.SpindleFeedRapidStatus.FeedRateOutput,
                                                                config.SpindleFeedRapidStatus.FeedRateDeltaThreshold,
                                                                config.SpindleFeedRapidStatus.FeedRateMaximum, ScaledValueSupportType.Automatic);

            m_FeedRateState.ScaledValueSupport = ScaledValueSupportType.None;
            m_FeedRateState.Enabled &= config.SpindleFeedRapidStatus.FeedRateEnable;   
        }

        private void LoadRapidOverride(ref MTConnectMachineConfig config)
        {            
            // Built from a start and an end template taken from the config.
            m_RapidOverride = new StartEndOverrideStateMachine(config.SpindleFeedRapidStatus.StartRapidOverride,
                                                                config.SpindleFeedRapidStatus.EndRapidOverride);

            m_RapidOverride.Enabled &= config.SpindleFeedRapidStatus.RapidOverrideEnable;
        }

        private void LoadSpindleOverride(ref MTConnectMachineConfig config)
        {            
            m_SpindleOverride = new StartEndOverrideStateMachine(   config.SpindleFeedRapidStatus.StartSpindleOverride,
                                                                    config.SpindleFeedRapidStatus.EndSpindleOverride);

            m_SpindleOverride.Enabled &= config.SpindleFeedRapidStatus.SpindleOverrideEnable;
        }

        private void LoadFeedrateOverride(ref MTConnectMachineConfig config)
        {            
            m_FeedrateOverride = new StartEndOverrideStateMachine(  config.SpindleFeedRapidStatus.StartFeedRateOverride,
                                                                    config.SpindleFeedRapidStatus.EndFeedRateOverride);

            m_FeedrateOverride.Enabled &= config.SpindleFeedRapidStatus.FeedRateOverrideEnable;
        }

        private void LoadStartEndStatus(ref MTConnectMachineConfig config)
        {
            // A disabled state gets "", and both output helpers emit nothing for an empty string,
            // so that state produces no line.
            m_MachineStatus.StateStartResponses[MachineState.ControllerNeverConnected] = config.ConnectionStatus.EnableNoResponse ? config.ConnectionStatus.StartNoResponse : "";
            m_MachineStatus.StateStartResponses[MachineState.Unavailable] = config.ConnectionStatus.EnableUnavailable ? config.ConnectionStatus.StartUnavailable : "";
            m_MachineStatus.StateStartResponses[MachineState.ControllerLostConnection] = config.ConnectionStatus.EnableErrorResponse ? config.ConnectionStatus.StartErrorResponse : "";

            m_MachineStatus.StateStartResponses[MachineState.EmergencyStop] = config.MachineStatus.EnableEmergencyStop ? config.MachineStatus.StartEmergencyStop : "";
            m_MachineStatus.StateStartResponses[MachineState.Alarm] = config.MachineStatus.EnableAlarm ? config.MachineStatus.StartAlarm : "";
            m_MachineStatus.StateStartResponses[MachineState.Paused] = config.MachineStatus.EnablePaused ? config.MachineStatus.StartPaused : "";

            m_MachineStatus.StateEndResponses[MachineState.ControllerNeverConnected] = config.ConnectionStatus.EnableNoResponse ? config.ConnectionStatus.EndNoResponse : "";
            m_MachineStatus.StateEndResponses[MachineState.Unavailable] = config.ConnectionStatus.EnableUnavailable ? config.ConnectionStatus.EndUnavailable : "";
            m_MachineStatus.StateEndResponses[MachineState.ControllerLostConnection] = config.ConnectionStatus.EnableErrorResponse ? config.ConnectionStatus.EndErrorResponse : "";

            m_MachineStatus.StateEndResponses[MachineState.EmergencyStop] = config.MachineStatus.EnableEmergencyStop ? config.MachineStatus.EndEmergencyStop : "";
            m_MachineStatus.StateEndResponses[MachineState.Alarm] = config.MachineStatus.EnableAlarm ? config.MachineStatus.EndAlarm : "";
            m_MachineStatus.StateEndResponses[MachineState.Paused] = config.MachineStatus.EnablePaused ? config.MachineStatus.EndPaused : "";
        }
        private void LoadResponseMatrix(ref GridConfig config)
        {
            // Example: an execution mode casting to 1 with a controller mode casting to 2 reads
            // [1, 2], which holds MDIActive.
            m_ResponseMatrix[0, 0] = config.AutoReady;
            m_ResponseMatrix[1, 0] = config.AutoActive;
            m_ResponseMatrix[2, 0] = config.AutoInterrupted;
            m_ResponseMatrix[3, 0] = config.AutoStopped;

            m_ResponseMatrix[0, 1] = config.ManualReady;
            m_ResponseMatrix[1, 1] = config.ManualActive;
            m_ResponseMatrix[2, 1] = config.ManualInterrupted;
            m_ResponseMatrix[3, 1] = config.ManualStopped;

            m_ResponseMatrix[0, 2] = config.MDIReady;
            m_ResponseMatrix[1, 2] = config.MDIActive;
            m_ResponseMatrix[2, 2] = config.MDIInterrupted;
            m_ResponseMatrix[3, 2] = config.MDIStopped;

            m_ResponseMatrix[0, 3] = config.SemiAutoReady;
            m_ResponseMatrix[1, 3] = config.SemiAutoActive;
            m_ResponseMatrix[2, 3] = config.SemiAutoInterrupted;
            m_ResponseMatrix[3, 3] = config.SemiAutoStopped;

            m_ResponseMatrix[0, 4] = config.FeedHoldReady;
            m_ResponseMatrix[1, 4] = config.FeedHoldActive;
            m_ResponseMatrix[2, 4] = config.FeedHoldInterrupted;
            m_ResponseMatrix[3, 4] = config.FeedHoldStopped;
        }

        private void LoadCounters(ref CountersConfig countersConfig)
        {
            // Part count has only a start template; its end template is "".
            m_PartCount = new ProgramPartLineStyleStateMachine(countersConfig.PartCount, "", DeltaSupportType.Automatic, ScaledValueSupportType.Automatic);
            m_PartCount.Enabled &= countersConfig.EnablePartCount;

            m_Program = new ProgramPartLineStyleStateMachine(countersConfig.StartProgramNumber, countersConfig.EndProgramNumber, DeltaSupportType.Automatic, ScaledValueSupportType.Automatic);
            m_Program.Enabled &= countersConfig.EnableProgramNumber;

            m_LineNumber = new ProgramPartLineStyleStateMachine(countersConfig.StartLineNumber, countersConfig.EndLineNumber, DeltaSupportType.Automatic, ScaledValueSupportType.Automatic);
            m_LineNumber.Enabled &= countersConfig.EnableLineNumber;

            m_PartID = new ProgramPartLineStyleStateMachine(countersConfig.StartPartID, countersConfig.EndPartID, DeltaSupportType.Automatic, ScaledValueSupportType.Automatic);
            m_PartID.Enabled &= countersConfig.EnablePartID;

            m_ToolNumber = new ProgramPartLineStyleStateMachine(countersConfig.StartToolNumber, countersConfig.EndToolNumber, DeltaSupportType.Automatic, ScaledValueSupportType.Automatic);
            m_ToolNumber.Enabled &= countersConfig.EnableToolNumber;

            m_PalletID = new ProgramPartLineStyleStateMachine(countersConfig.StartPalletID, countersConfig.EndPalletID, DeltaSupportType.Automatic, ScaledValueSupportType.Automatic);
            m_PalletID.Enabled &= countersConfig.EnablePalletID;

            m_OperatorID = new ProgramPartLineStyleStateMachine(countersConfig.StartOperatorID, countersConfig.EndOperatorID, DeltaSupportType.Automatic, ScaledValueSupportType.Automatic);
            m_OperatorID.Enabled &= countersConfig.EnableOperatorID;

            // Power uses separate high and low templates, and Enabled is assigned outright rather
            // than combined with &=.
            m_PowerState = new HighLowStateMachine();
            m_PowerState.HighTemplate = countersConfig.HighPowerState;
            m_PowerState.LowTemplate = countersConfig.LowPowerState;
            m_PowerState.Enabled = countersConfig.EnablePowerState;
        }

        /// <summary>
        /// Returns the configured grid text for the mode pair, prefixed when needed by status text.
        /// Enum values are used directly as indexes, so any value casting outside 0–3 for execution
        /// or 0–4 for controller throws IndexOutOfRangeException.
        /// </summary>
        public string ChangeState(ExecutionModeEnum executionMode, ControllerModeEnum controllerMode)
        {
            string retValue;
            int controllerInt = (int)controllerMode;
            int executionInt = (int)executionMode;
            // Check To see what Current State is.
            if (m_MachineStatus.CurrentState == MachineState.Unknown)
            {
                // With the status still Unknown, only the grid text is emitted; the status
                // machine's own text for the switch to Productive on the next line is discarded.
                retValue = StartOnlyOutputText(m_ResponseMatrix[executionInt, controllerInt]);
                m_MachineStatus.ChangeStateTo(MachineState.Productive, null);

                m_CurrentControllerMode = controllerMode;
                m_CurrentExecutionMode = executionMode;
                return retValue;
            }
            else if (m_MachineStatus.CurrentState != MachineState.Productive)
            {
                // Leaving a non-productive status such as Alarm: the status machine's transition
                // text is kept and written before the grid text.
                string secondResponse = m_MachineStatus.ChangeStateTo(MachineState.Productive, null);
                string firstResponse = m_ResponseMatrix[executionInt, controllerInt];

                // Arguments are swapped relative to their local names, so the output order is
                // status text, then grid text; either part is skipped if empty.
                retValue = StartAndEndOutputText(secondResponse, firstResponse);
                m_CurrentControllerMode = controllerMode;
                m_CurrentExecutionMode = executionMode;
                return retValue;
            }
            else
            {
                // Already productive: the status call is repeated, but its text is ignored.
                m_MachineStatus.ChangeStateTo(MachineState.Productive, null);
                // Repeat suppression: the same pair reported twice in a row yields "" the second
                // time.
                if ((m_CurrentControllerMode == controllerMode) && (m_CurrentExecutionMode == executionMode))
                {
                    return "";
                }

                retValue = StartOnlyOutputText(m_ResponseMatrix[executionInt, controllerInt]);
                m_CurrentControllerMode = controllerMode;
                m_CurrentExecutionMode = executionMode;
                return retValue;
            }            
        }
        /// <summary>
        /// Returns the status machine's transition text, escaped and ended with CRLF, or "" if that
        /// text is empty.
        /// </summary>
        public string ChangeState(MachineState newState, IAlarm alarm = null)
        {
            string retValue = StartOnlyOutputText(m_MachineStatus.ChangeStateTo(newState, alarm));
            switch (newState)
            {
                case MachineState.EmergencyStop:
                case MachineState.Alarm:
                case MachineState.Unavailable:
                case MachineState.ControllerLostConnection:
                    // Clearing the stored mode pair after these states ensures the next mode
                    // report cannot match it and so is always emitted.
                    m_CurrentControllerMode = ControllerModeEnum.Invalid;
                    m_CurrentExecutionMode = ExecutionModeEnum.Invalid;
                    break;

                default:
                    break;
            }
            return retValue;
        }
        public string ChangePowerState(string newPowerState)
        {
            // The comparison is case-sensitive, so "unavailable" in lower case falls through and
            // is treated as a non-ON value; a null reading throws NullReferenceException on the
            // next line.
            if (newPowerState == "UNAVAILABLE")
            {
                return "";
            }
            // Any case of "on" maps to true; every other string maps to false, the low state.
            bool newState = newPowerState.ToUpperInvariant() == "ON";
            return m_PowerState.ChangeStateTo(newState);
        }
        public string ChangeProgram(string newProgramState)
        {
            if (newProgramState == "UNAVAILABLE")
            {
                return "";
            }

            return m_Program.ChangeStateTo(newProgramState);
        }
        public string ChangePalletID(string newPalletID)
        {
            if (newPalletID == "UNAVAILABLE")
            {
                return "";
            }

            return m_PalletID.ChangeStateTo(newPalletID);
        }
        public string ChangeOperatorID(string newOperatorID)
        {
            if (newOperatorID == "UNAVAILABLE")
            {
                return "";
            }

            return m_OperatorID.ChangeStateTo(newOperatorID);
        }

        public string ChangeTool(string newToolState)
        {
            if (newToolState == "UNAVAILABLE")
            {
                return "";
            }

            return m_ToolNumber.ChangeStateTo(newToolState);
        }
        public string ChangeSpindleLoad(string newSpindleLoad)
        {
            if (newSpindleLoad == "UNAVAILABLE")
            {
                return "";
            }
            double spindleload;
            // Parsing uses the invariant culture with thousands separators allowed, so "1,200.5"
            // becomes 1200.5 regardless of system locale; unparseable text leaves the machine
            // untouched and returns "".
            if (double.TryParse(newSpindleLoad, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out spindleload))
            {
                return m_SpindleLoadState.ChangeStateTo(spindleload);
            }
            return "";
        }
        public string ChangeFeedrate(string newFeedRate)
        {
            if (newFeedRate == "UNAVAILABLE")
            {
                return "";
            }
            double feedRate;
            // Same parse rules as spindle load; a failed parse does not reach the machine.
            if (double.TryParse(newFeedRate, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out feedRate))
            {
                return m_FeedRateState.ChangeStateTo(feedRate);
            }
            return "";
        }

        public string ChangeSpindleSpeed(string newSpindleSpeed)
        {
            if (newSpindleSpeed == "UNAVAILABLE")
            {
                return "";
            }
            double spindleSpeed;
            // Same parse rules; "12,000" parses to 12000.
            if (double.TryParse(newSpindleSpeed, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out spindleSpeed))
            {
                return m_SpindleState.ChangeStateTo(spindleSpeed);
            }
            return "";
        }
        public string ChangeLineNumber(string newLineNumber)
        {
            if (newLineNumber == "UNAVAILABLE")
            {
                return "";
            }
            return m_LineNumber.ChangeStateTo(newLineNumber);
        }
        public string ChangePartID(string newPartID)
        {
            if (newPartID == "UNAVAILABLE")
            {
                return "";
            }
            return m_PartID.ChangeStateTo(newPartID);
        }
        public string ChangePartCount(string newPartCount)
        {
            if(newPartCount == "UNAVAILABLE")
            {
                return "";
            }
            
            // Passed as the raw string; no numeric check is made here.
            return m_PartCount.ChangeStateTo(newPartCount);
        }


        public string ChangeFeedrateOverride(string feedrateOverride)
        {
            if(feedrateOverride == "UNAVAILABLE")
            {
                return "";
            }
            double overrideNumber; 
            // Parsed as a double first so decimal readings are accepted.
            if(double.TryParse(feedrateOverride, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out overrideNumber))
            {
                // The cast to short truncates toward zero: "99.9" becomes 99, and "-0.5" becomes
                // 0.
                return m_FeedrateOverride.ChangeStateTo((short)overrideNumber);
            }
            return "";
        }

        public string ChangeSpindleOverride(string spindleOverride)
        {
            if (spindleOverride == "UNAVAILABLE")
            {
                return "";
            }
            double overrideNumber;
            if (double.TryParse(spindleOverride, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out overrideNumber))
            {
                // Same truncation as the feed-rate override: "104.7" becomes 104.
                return m_SpindleOverride.ChangeStateTo((short)overrideNumber);
            }
            return "";
        }

        public string ChangeRapidOverride(string rapidOverride)
        {
            if (rapidOverride == "UNAVAILABLE")
            {
                return "";
            }
            double overrideNumber;
            if (double.TryParse(rapidOverride, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out overrideNumber))
            {
                // Same truncation: "50.9" becomes 50.
                return m_RapidOverride.ChangeStateTo((short)overrideNumber);
            }
            return "";
        }

        /// <summary>
        /// Escapes the text and then appends CRLF; an empty string is returned unchanged, so
        /// callers can concatenate results without gaining blank lines.
        /// </summary>
        private string StartOnlyOutputText(string first)
        {
            string retValue = first;
            if (retValue != "")
            {
                // CRLF is appended after escaping, so it is never passed through EscapeSequence.
                retValue = first.EscapeSequence() + "\r\n";
            }

            return retValue;
        }
        /// <summary>
        /// Joins up to two texts, each followed by CRLF when non-empty: ("A", "") gives "A\r\n",
        /// and ("", "") gives "".
        /// </summary>
        private string StartAndEndOutputText(string first, string second)
        {
            string retValue = "";
            if (first != "")
            {
                retValue = first + "\r\n";
            }

            if (second != "")
            {
                retValue = retValue + second + "\r\n";
            }

            // Escaping runs on the joined string, so the CRLF separators pass through
            // EscapeSequence too, unlike in StartOnlyOutputText.
            retValue = retValue.EscapeSequence();

            return retValue;
        }
    }
}
