/*
 * Wraps a lathe controller's data API behind ILorvelioAPI, so that callers can connect to one side
 * of the machine and poll its alarms, modes, spindle and feed values, part counters, macro
 * variables and digital I/O. Connect must run first. It creates the machine connection and the
 * per-area API objects (axis, program, workpiece, variables, spindle, IO) that the later queries
 * use. It also records which side was chosen, and that choice steers subsystem selection, alarm
 * lookups and spindle-override lookups. GetMachineState resolves a state in a fixed priority
 * order: alarm text, then feed hold, then execution mode with an idle check, then operation mode.
 * Most errors are caught and reported through the LogError and LogTrace events, and several
 * getters fall back to 0, null or "NaN" instead of throwing.
 */
using System;
using System.Globalization;
using System.Threading;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;

namespace LorvelioComponent_21
{
    // implements ILorvelioAPI interface and encapsulates the Lorvelio API
    // implementation for Lathe
    class LorvelioWrapLathe : ILorvelioAPI
    {
        #region Connection Member Varaibles

        /// <summary>
        /// Created and initialised in Connect; it stays null until then, and Disconnect checks for
        /// that.
        /// </summary>
        private Lorvelio.CLDATAPI.DataAPI.CMachine m_LorvelioMachineTerminalConnection;

        /// <summary>
        /// This and the other API objects below are created by Connect only after Init succeeds, so
        /// a getter called before a successful Connect dereferences null.
        /// </summary>
        private Lorvelio.CLDATAPI.DataAPI.CAxis m_MachineAxis;

        private Lorvelio.CLDATAPI.DataAPI.CProgram m_MachineProgram;

        private Lorvelio.CLDATAPI.DataAPI.CWorkpiece m_Workpiece;

        private Lorvelio.CLDATAPI.DataAPI.CVariables m_Variables;

        private Lorvelio.CLDATAPI.DataAPI.CSpindle m_Spindle;

        private Lorvelio.CLDATAPI.DataAPI.CIO m_DigitalIO;

        /// <summary>
        /// Overwritten on every GetPartCounter call that passes a non-empty name; it holds the last
        /// counter requested, or eCOUNTER_A after an unrecognised name.
        /// </summary>
        private Lorvelio.CLDATAPI.Enumerations.WorkpieceCounterEnum m_WorkPieceCounterName;

        /// <summary>
        /// True selects the right or single side (eLATHE1 alarms, eRSL/eSL1 overrides); false
        /// selects the left subsystem (eLATHE2 alarms, eSLL/eSL2 overrides).
        /// </summary>
        private bool m_IsRightOrSingle;

        /// <summary>
        /// Set true only when Connect completes without an exception; cleared by Disconnect unless
        /// Close throws.
        /// </summary>
        private bool m_ConnectedFlag;

        #endregion

        /// <summary>
        /// Starts true; IsAlarmOrEmergencyStop sets it false when reading the alarm throws, after
        /// which GetMachineState skips the alarm stage until a caller sets CheckForAlarm back to
        /// true.
        /// </summary>
        private bool m_CheckForAlarmFlag = true;

        bool ILorvelioAPI.CheckForAlarm
        {
            get
            {
                return m_CheckForAlarmFlag;
            }
            set
            {
                m_CheckForAlarmFlag = value;
            }
        }

        #region ILorvelioAPI interface Implementation

        /// <summary>
        /// No exception handling here: a read failure, or a call before Connect, propagates to the
        /// caller.
        /// </summary>
        int ILorvelioAPI.GetProgramLineNumber()
        {
            return m_MachineProgram.GetCurrentBlockNumber();
        }

        bool ILorvelioAPI.IsConnected
        {
            get
            {
                return m_ConnectedFlag;
            }
        }

        double ILorvelioAPI.GetSpindleLoad()
        {
            return m_Spindle.GetSpindleLoad();
        }

        /// <summary>
        /// Each call builds a fresh connection and fresh area objects; if any step throws, the
        /// message is logged and the method returns false with the flag cleared.
        /// </summary>
        bool ILorvelioAPI.Connect(bool isRightOrSingle)
        {
            try
            {
                m_LorvelioMachineTerminalConnection = new Lorvelio.CLDATAPI.DataAPI.CMachine();
                m_LorvelioMachineTerminalConnection.Init();

                m_IsRightOrSingle = isRightOrSingle;


                //only for Left side, select subsystem which it can accept
                if (false == isRightOrSingle)
                {
                    m_LorvelioMachineTerminalConnection.SetSubSystem(Lorvelio.CLDATAPI.Enumerations.SubSystemEnum.eLeft);
                }

                m_DigitalIO = new Lorvelio.CLDATAPI.DataAPI.CIO();
                m_MachineAxis = new Lorvelio.CLDATAPI.DataAPI.CAxis();
                m_MachineProgram = new Lorvelio.CLDATAPI.DataAPI.CProgram();
                m_Workpiece = new Lorvelio.CLDATAPI.DataAPI.CWorkpiece();
                m_Variables = new Lorvelio.CLDATAPI.DataAPI.CVariables();
                m_Spindle = new Lorvelio.CLDATAPI.DataAPI.CSpindle();
            }
            catch (Exception e)
            {
                OnLogError(e.Message);
                m_ConnectedFlag = false;
                return false;
            }

            // Reached only when every constructor and Init call above succeeded.
            m_ConnectedFlag = true;
            return true;
        }

        /// <summary>
        /// Clears the connected flag when the close succeeds, so IsConnected then reports false.
        /// </summary>
        bool ILorvelioAPI.Disconnect()
        {
            try
            {
                // With no connection ever created there is nothing to close, and the call still
                // counts as success.
                if (m_LorvelioMachineTerminalConnection != null)
                {
                    m_LorvelioMachineTerminalConnection.Close();
                }
            }
            catch
            {
                //returning false to indicate failure
                return false;
            }
            // Reached only if Close did not throw; on failure the connected flag stays as it was.
            m_ConnectedFlag = false;
            return true;
        }

        /// <summary>
        /// Reads the side-specific alarm text first, then tries the detailed alarm object, whose
        /// message replaces that text and which adds a code and number. If the first read throws,
        /// the error is logged and null is returned.
        /// </summary>
        public IAlarm GetAlarmInfo()
        {

            LorvelioAlarm alarm = null;
            try
            {
                string alarmMessage = string.Empty;
                string alarmCode = string.Empty;
                int alarmNumber = 0;

                if (m_IsRightOrSingle)
                {
                    alarmMessage = m_LorvelioMachineTerminalConnection.GetCurrentAlarm(Lorvelio.CLDATAPI.Enumerations.MachineSideEnum.eLATHE1);
                }
                else
                {
                    alarmMessage = m_LorvelioMachineTerminalConnection.GetCurrentAlarm(Lorvelio.CLDATAPI.Enumerations.MachineSideEnum.eLATHE2);
                }

                // A failure here is swallowed, so the result keeps the side-specific text with an
                // empty code and number 0.
                try
                {
                    Lorvelio.CLDATAPI.DataAPI.CCurrentAlarm lorvelioAlarm = null;
                    lorvelioAlarm = m_LorvelioMachineTerminalConnection.GetCurrentAlarm();
                    if (lorvelioAlarm != null)
                    {
                        alarmMessage = lorvelioAlarm.AlarmMessage;
                        alarmCode = lorvelioAlarm.AlarmCode;
                        alarmNumber = lorvelioAlarm.AlarmNumber;
                    }
                }
                catch { }

                alarm = new LorvelioAlarm(alarmMessage, alarmCode, alarmNumber);

            }
            catch
            {
                OnLogError("Error attempting to retrieve Lorvelio alarm message");
            }

            return alarm;

        }

        #region Helper Functions

        /// <summary>
        /// Maps the side's current alarm text to a state: blank text gives OK, text containing both
        /// "emergency" and "stop" gives E_STOP, and any other alarm text or an exception gives
        /// DOWN. Example: " Emergency Stop Active " becomes "emergency stop active", which gives
        /// E_STOP; "Servo overload" gives DOWN.
        /// </summary>
        private MachineState IsAlarmOrEmergencyStop()
        {
            try
            {
                string val = string.Empty;

                if (m_IsRightOrSingle)
                {
                    val = m_LorvelioMachineTerminalConnection.GetCurrentAlarm(Lorvelio.CLDATAPI.Enumerations.MachineSideEnum.eLATHE1);
                }
                else
                {
                    val = m_LorvelioMachineTerminalConnection.GetCurrentAlarm(Lorvelio.CLDATAPI.Enumerations.MachineSideEnum.eLATHE2);
                }

                // Lower-casing makes the keyword match case-insensitive; a null alarm string
                // throws here and lands in the catch below.
                val = val.ToLower().Trim();

                if (string.IsNullOrWhiteSpace(val))
                {
                    return MachineState.OK;
                }

                if (val.Contains("emergency") && val.Contains("stop"))
                {
                    return MachineState.E_STOP;
                }
            }
            catch (Exception e)
            {
                // Turns off the alarm stage of GetMachineState for later calls as well, not just
                // this one.
                m_CheckForAlarmFlag = false;
                OnLogError("Alarm not supported on this Lorvelio, message was: " + e.Message + "\r\nStack: " + e.StackTrace);
            }

            return MachineState.DOWN;
        }

        #endregion

        /// <summary>
        /// The first stage that reaches a decision returns its state. An exception in the
        /// feed-hold, execution-mode or operation-mode stage is logged and control falls through to
        /// the next stage, ending at UNKNOWN.
        /// </summary>
        MachineState ILorvelioAPI.GetMachineState()
        {
            MachineState ret;

            // check for alarm first
            if (m_CheckForAlarmFlag)
            {
                ret = IsAlarmOrEmergencyStop();
                if (ret != MachineState.OK)
                {
                    return ret;
                }
            }

            // check for feed hold
            try
            {
                // Feed hold ranks above run and mode checks, so a held machine in run mode reports
                // CAUTION.
                if (m_MachineAxis.GetFeedHold())
                {
                    return MachineState.CAUTION;
                }
            }
            catch (Exception e)
            {
                OnLogError("Requesting Axis status failed, message was: " + e.Message + "\r\nStack: " + e.StackTrace);
            }

            // Check for Execution mode
            try
            {
                Lorvelio.CLDATAPI.Enumerations.ExecutionModeEnum execModeLorvelio = m_LorvelioMachineTerminalConnection.GetExecutionMode();
                if (execModeLorvelio == Lorvelio.CLDATAPI.Enumerations.ExecutionModeEnum.eRUN)
                {
                    // In run mode, both actual spindle rate and actual feed rate under 1 count as
                    // stopped. The thread then blocks for 10 seconds and checks again, reporting
                    // IDLE only if both are still under 1. Example: spindle 0 and feed 0.5 trigger
                    // the wait; if the spindle then reads 800, the result is RUN.
                    if (m_Spindle.GetActualSpindlerate() < 1 && m_MachineAxis.GetActualFeedrate() < 1)
                    {
                        Thread.Sleep(TimeSpan.FromSeconds(10));
                        if (m_Spindle.GetActualSpindlerate() < 1 && m_MachineAxis.GetActualFeedrate() < 1)
                        {
                            return MachineState.IDLE;
                        }
                    }

                    return MachineState.RUN;
                }
            }
            catch (Exception e)
            {
                OnLogError("Requesting Execution mode failed, message was: " + e.Message + "\r\nStack: " + e.StackTrace);
            }

            // Check for operation mode
            try
            {
                // Consulted only when the execution mode is not eRUN or reading it threw.
                Lorvelio.CLDATAPI.Enumerations.OperationModeEnum operationMode = m_LorvelioMachineTerminalConnection.GetOperationMode();

                switch (operationMode)
                {
                    case Lorvelio.CLDATAPI.Enumerations.OperationModeEnum.eMANUAL: return MachineState.SETUP;
                    case Lorvelio.CLDATAPI.Enumerations.OperationModeEnum.eASSIST: return MachineState.ASSIST;
                    case Lorvelio.CLDATAPI.Enumerations.OperationModeEnum.eAUTO: return MachineState.AUTO;
                    // Any other operation mode falls through to UNKNOWN.
                    default: break;
                }
            }
            catch (Exception e)
            {
                OnLogError("Requesting Operation mode failed, message was: " + e.Message + "\r\nStack: " + e.StackTrace);
            }

            return MachineState.UNKNOWN;
        }

        string ILorvelioAPI.GetProgramName()
        {
            try
            {
                // Trims first, then removes every case-sensitive ".MIN" occurrence; for example "
                // O1234.MIN " becomes "O1234". Returns null after logging on failure.
                return m_MachineProgram.GetActiveProgramName().Trim().Replace(".MIN", "");
            }
            catch (Exception e)
            {
                OnLogError("Error while attempting to get program name:\r\n" + e.Message + "\r\nStack Trace:\r\n" + e.StackTrace);
                return null;
            }
        }

        /// <summary>
        /// Accepts exactly "A" to "D", case-sensitive. Null or empty returns 0 without touching the
        /// stored counter, and any other name resets it to A and returns 0 without a read. A failed
        /// read also yields 0, so 0 alone does not show which case occurred.
        /// </summary>
        int ILorvelioAPI.GetPartCounter(string counter)
        {
            int _result = 0;
            if (string.IsNullOrEmpty(counter))
            {
                return _result;
            }

            switch (counter)
            {
                case "A":
                    m_WorkPieceCounterName = Lorvelio.CLDATAPI.Enumerations.WorkpieceCounterEnum.eCOUNTER_A;
                    break;
                case "B":
                    m_WorkPieceCounterName = Lorvelio.CLDATAPI.Enumerations.WorkpieceCounterEnum.eCOUNTER_B;
                    break;
                case "C":
                    m_WorkPieceCounterName = Lorvelio.CLDATAPI.Enumerations.WorkpieceCounterEnum.eCOUNTER_C;
                    break;
                case "D":
                    m_WorkPieceCounterName = Lorvelio.CLDATAPI.Enumerations.WorkpieceCounterEnum.eCOUNTER_D;
                    break;
                default:
                    m_WorkPieceCounterName = Lorvelio.CLDATAPI.Enumerations.WorkpieceCounterEnum.eCOUNTER_A;
                    return 0;
            }

            // Only reached for a recognised name, so the stored counter always matches the one
            // requested here.
            try
            {
                _result = m_Workpiece.GetWorkpieceCounter(m_WorkPieceCounterName);
            }
            catch (Exception e)
            {
                OnLogError("Failed to get part count, error was:\r\n" + e.Message + "\r\nStack Trace:\r\n" + e.StackTrace);
                _result = 0;
            }
            return _result;
        }

        double ILorvelioAPI.GetActualFeedRate()
        {
            return m_MachineAxis.GetActualFeedrate();
        }

        double ILorvelioAPI.GetProgrammedFeedRate()
        {
            return m_MachineAxis.GetCommandFeedrate();
        }

        int ILorvelioAPI.GetFeedRateOverride()
        {
            return m_MachineAxis.GetFeedrateOverride();
        }

        /// <summary>
        /// Tries the side's primary spindle index and falls back to a second index when that
        /// throws. The fallback call is not guarded, so its exception reaches the caller.
        /// </summary>
        int ILorvelioAPI.GetSpindleOverride()
        {
            int value;
            if (false == m_IsRightOrSingle)
            {
                try
                {
                    value = m_Spindle.GetSpindlerateOverride(Lorvelio.CLDATAPI.Enumerations.SpindleAxisIndexEnum.eSLL);
                    OnLogTrace("Spindle Left: " + value);
                }
                catch
                {
                    value = m_Spindle.GetSpindlerateOverride(Lorvelio.CLDATAPI.Enumerations.SpindleAxisIndexEnum.eSL2);
                    OnLogTrace("Spindle #2: " + value);
                }
            }
            else
            {
                try
                {
                    value = m_Spindle.GetSpindlerateOverride(Lorvelio.CLDATAPI.Enumerations.SpindleAxisIndexEnum.eRSL);
                    OnLogTrace("Spindle Left: " + value);
                }
                catch
                {
                    value = m_Spindle.GetSpindlerateOverride(Lorvelio.CLDATAPI.Enumerations.SpindleAxisIndexEnum.eSL1);
                    OnLogTrace("Spindle #2: " + value);
                }
            }
            return value;
        }

        double ILorvelioAPI.GetActualSpindleRate()
        {
            return m_Spindle.GetActualSpindlerate();
        }

        double ILorvelioAPI.GetProgrammedSpindleRate()
        {
            return m_Spindle.GetCommandSpindlerate();
        }

        /// <summary>
        /// Infinity and any exception, such as an invalid variable number, both give "NaN".
        /// Invariant culture keeps "." as the decimal separator regardless of machine locale, so
        /// 12.5 always becomes "12.5".
        /// </summary>
        string ILorvelioAPI.GetGlobalVariableValue(uint macroVariableNumber)
        {
            string retVal;
            try
            {
                double variableVal = m_Variables.GetCommonVariableValue((int)macroVariableNumber);
                if (double.IsInfinity(variableVal))
                {
                    return "NaN";
                }
                retVal = variableVal.ToString(CultureInfo.InvariantCulture);
            }
            catch
            {
                // return NaN for invalid variable num
                return "NaN";
            }
            return retVal;
        }

        /// <summary>
        /// Picks the input table when input is true and the output table otherwise. byteIndex is
        /// used as a bit position from 0 to 15, and any value outside that range reads bit 0.
        /// Exceptions from the read are not caught.
        /// </summary>
        bool ILorvelioAPI.GetDigitalIOBit(bool input, int address, int byteIndex)
        {
            Lorvelio.CLDATAPI.Enumerations.IOTypeEnum IOtype = Lorvelio.CLDATAPI.Enumerations.IOTypeEnum.eOUTPUT;
            if (input)
            {
                IOtype = Lorvelio.CLDATAPI.Enumerations.IOTypeEnum.eINPUT;
            }

            Lorvelio.CLDATAPI.Enumerations.BitsEnum bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT0; //Assume byteIndex is 0
            switch (byteIndex)
            {
                case 0:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT0;
                    break;
                case 1:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT1;
                    break;
                case 2:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT2;
                    break;
                case 3:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT3;
                    break;
                case 4:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT4;
                    break;
                case 5:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT5;
                    break;
                case 6:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT6;
                    break;
                case 7:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT7;
                    break;
                case 8:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT8;
                    break;
                case 9:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT9;
                    break;
                case 10:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT10;
                    break;
                case 11:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT11;
                    break;
                case 12:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT12;
                    break;
                case 13:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT13;
                    break;
                case 14:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT14;
                    break;
                case 15:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT15;
                    break;
                default:
                    bit = Lorvelio.CLDATAPI.Enumerations.BitsEnum.eBIT0;
                    break;
            }

            Lorvelio.CLDATAPI.Enumerations.OnOffStateEnum retVal = m_DigitalIO.GetBitIO(IOtype, address, bit);
            //integrity check on return values
            if (retVal == Lorvelio.CLDATAPI.Enumerations.OnOffStateEnum.eOFF)
            {
                return false;
            }
            return true;
        }

        #region LogErrorTrace stuff

        /// <summary>
        /// Raised through OnLogError for failures caught in this class.
        /// </summary>
        public event EventHandler<DeviceLogEventArgs> LogError;

        /// <summary>
        /// Raised through OnLogTrace with the spindle override values read in GetSpindleOverride.
        /// </summary>
        public event EventHandler<DeviceLogEventArgs> LogTrace;

        /// <summary>
        /// With no subscriber the message is dropped, so tracing costs nothing when no one listens.
        /// </summary>
        private void OnLogTrace(string message)
        {
            if (LogTrace == null)
            {
                return;
            }
            var trace = new DeviceLogEventArgs(message);
            LogTrace(this, trace);
        }

        /// <summary>
        /// With no subscriber the error is dropped, so callers that need failures must attach a
        /// handler before calling Connect.
        /// </summary>
        private void OnLogError(string message)
        {
            if (LogError == null)
            {
                return;
            }
            var error = new DeviceLogEventArgs(message);
            LogError(this, error);
        }
        #endregion

        #endregion
    }
}
