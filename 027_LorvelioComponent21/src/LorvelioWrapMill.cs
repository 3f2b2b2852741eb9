/*
 * Wraps the vendor data API behind ILorvelioAPI so the host can poll a milling control. Connect
 * creates and initialises the machine object, then builds the IO, axis, program, workpiece,
 * variable and spindle objects that the getters forward to, so Connect must succeed before any
 * getter is used. GetMachineState goes through its checks in a fixed order: alarm or emergency
 * stop (only while CheckForAlarm is set), feed hold, running, operation mode, and finally offline.
 * Most failures are reported through the LogError event and a default value is returned in place
 * of an exception.
 */
using System;
using Lorvelio.CMDATAPI.DataAPI;
using Lorvelio.CMDATAPI.Enumerations;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;

namespace LorvelioComponent_21
{
    /// <summary>
    /// wrapper class for theTHINCterminal db class
    /// </summary>
    public class LorvelioWrapMill : ILorvelioAPI
    {
        #region private fields

        /// <summary>
        /// Created and initialised in Connect and closed in Disconnect; it supplies the current
        /// alarm, the execution mode and the operation mode.
        /// </summary>
        private CMachine m_LorvelioMachineTerminalConnection;
        private CIO m_DigitalIO;
        private CAxis m_MachineAxis;
        private CProgram m_MachineProgram;
        private CWorkpiece m_Workpiece;
        private CVariables m_Variables;
        private CSpindle m_Spindle;
        /// <summary>
        /// Written only by GetPartCounter, which maps the counter letter into it and then reads
        /// that counter; the value is not used anywhere else.
        /// </summary>
        private WorkpieceCounterEnum m_WorkPieceCounterName;
        /// <summary>
        /// Becomes true only after every API object in Connect has been built; it is cleared when
        /// Connect fails or when Close succeeds.
        /// </summary>
        private bool m_ConnectedFlag = false;
        /// <summary>
        /// Controls whether GetMachineState queries alarms at all; IsAlarmOrEmergencyStop clears it
        /// when the alarm query throws, so later polls skip the alarm check until a caller sets it
        /// again.
        /// </summary>
        private bool m_CheckForAlarmFlag = false;

        #endregion

        #region Interface Implementations

        bool ILorvelioAPI.CheckForAlarm
        {
            set { m_CheckForAlarmFlag = value; }
            get { return m_CheckForAlarmFlag; }
        }

        /// <summary>
        /// These forwarders have no error handling, so until Connect has assigned the API objects
        /// they throw NullReferenceException, and any exception from the API reaches the caller.
        /// </summary>
        int ILorvelioAPI.GetProgramLineNumber()
        {
            return m_MachineProgram.GetCurrentBlockNumber();
        }

        double ILorvelioAPI.GetSpindleLoad()
        {
            return m_Spindle.GetSpindleLoad();
        }

        bool ILorvelioAPI.IsConnected
        {
            get { return m_ConnectedFlag; }
        }

        /// <summary>
        /// Reads which feedrate type is active and returns the actual feedrate for that type; every
        /// type other than Cutting is read as Rapid.
        /// </summary>
        double ILorvelioAPI.GetActualFeedRate()
        {
            return m_MachineAxis.GetFeedrateType() == FeedrateTypeEnum.Cutting 
                ? m_MachineAxis.GetActualFeedrate(FeedrateTypeEnum.Cutting) 
                : m_MachineAxis.GetActualFeedrate(FeedrateTypeEnum.Rapid);
        }

        int ILorvelioAPI.GetFeedRateOverride()
        {
            return m_MachineAxis.GetFeedrateOverride();
        }

        int ILorvelioAPI.GetSpindleOverride()
        {
            return m_Spindle.GetSpindlerateOverride();
        }

        double ILorvelioAPI.GetProgrammedFeedRate()
        {
            return m_MachineAxis.GetCommandFeedrate(CommandFeedrateOrderEnum.Current);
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
        /// Any exception from the lookup or the int cast path gives "NaN", so callers get one
        /// marker string for every failure.
        /// </summary>
        string ILorvelioAPI.GetGlobalVariableValue(uint macroVariableNumber)
        {
            string returnValue;

            try
            {
                // get the value
                double variableValue = m_Variables.GetCommonVariableValue((int)macroVariableNumber);

                // Positive and negative infinity are reported as "NaN", the same as failures; a
                // real NaN value also formats as "NaN" under the invariant culture.
                if (double.IsInfinity(variableValue))
                {
                    return "NaN";
                }

                // The invariant culture keeps the decimal point fixed, e.g. 12.5 gives "12.5" and
                // not "12,5" on a comma-decimal system.
                returnValue = variableValue.ToString(System.Globalization.CultureInfo.InvariantCulture);
            }
            catch
            {
                return "NaN";
            }

            return returnValue;
        }

        bool ILorvelioAPI.Connect(bool isRightOrSingle)
        {
            try
            {
                // connect to the THINC api
                m_LorvelioMachineTerminalConnection = new CMachine();
                // Init runs before the other objects are created; if this or any later constructor
                // throws, the objects created earlier stay assigned but the connected flag is
                // false.
                m_LorvelioMachineTerminalConnection.Init();

                // connect to the digital IO api
                m_DigitalIO = new CIO();

                // connect to the axis API
                m_MachineAxis = new CAxis();

                // connect to the machine program api
                m_MachineProgram = new CProgram();

                // connect to the workpiece API
                m_Workpiece = new CWorkpiece();

                m_Variables = new CVariables();
                
                m_Spindle = new CSpindle();
            }
            catch (Exception oEx)
            {
                // Only the exception message is logged here, without the stack trace.
                this.OnLogError(oEx.Message);
                m_ConnectedFlag = false;
                return false;
            }

            m_ConnectedFlag = true;
            return true;
        }

        bool ILorvelioAPI.Disconnect()
        {
            // When no machine object exists, nothing is closed and the method still returns true;
            // if Close throws, false is returned and the connected flag keeps its old value.
            try
            {
                // disconnect from the THINC api here.
                if (m_LorvelioMachineTerminalConnection != null)
                {
                    // Only the machine object is closed; the other API objects are left as they
                    // are, and m_ConnectedFlag is cleared once the close succeeds.
                    m_LorvelioMachineTerminalConnection.Close();
                    m_ConnectedFlag = false;
                }
            }
            catch
            {
                return false;
            }
            return true;
        }

        int ILorvelioAPI.GetPartCounter(string counter)
        {
            // check for null string
            if (string.IsNullOrEmpty(counter))
            {
                return 0;
            }

            // convert the counter char to the enum type
            switch (counter)
            {
                case "A":
                    m_WorkPieceCounterName = WorkpieceCounterEnum.A;
                    break;
                case "B":
                    m_WorkPieceCounterName = WorkpieceCounterEnum.B;
                    break;
                case "C":
                    m_WorkPieceCounterName = WorkpieceCounterEnum.C;
                    break;
                case "D":
                    m_WorkPieceCounterName = WorkpieceCounterEnum.D;
                    break;
                // An unknown letter resets the stored counter to A and returns 0 without querying
                // the control.
                default:
                    m_WorkPieceCounterName = WorkpieceCounterEnum.A;
                    return 0;
            }

            int intCurrentValue;

            try
            {
                // attempt to get the current part count from the api
                intCurrentValue = m_Workpiece.GetWorkpieceCounter(m_WorkPieceCounterName);
            }
            catch (Exception oEx)
            {
                // failed, raise log error method
                OnLogError(string.Format("Failed to get part count, error was:\r\n{0}\r\nStack Trace:\r\n{1}", oEx.Message, oEx.StackTrace));

                // return default value
                intCurrentValue = 0;
            }

            // return the value
            return intCurrentValue;
        }

        // ReSharper disable once InconsistentNaming
        MachineState IsAlarmOrEmergencyStop()
        {
            // The control's current alarm decides the result. No alarm, a null message or a blank
            // message gives Ready. The message is lower-cased and trimmed, so "EMERGENCY STOP "
            // matches as Emergency_Stop. Otherwise any level other than Notice gives Alarm, and a
            // Notice falls through to Ready.
            try
            {
                // attempt to get the current alarm information
                var alarm = m_LorvelioMachineTerminalConnection.GetCurrentAlarm();

                if (alarm == null || alarm.AlarmMessage == null)
                    return MachineState.Ready;

                var alarmMessage = alarm.AlarmMessage.ToLower().Trim();

                if (string.IsNullOrWhiteSpace(alarmMessage))
                    return MachineState.Ready;

                if (alarmMessage.Contains("emergency") && alarmMessage.Contains("stop"))
                    return MachineState.Emergency_Stop;

                // check alarm level for alarm
                if (alarm.AlarmLevel != OSPAlarmLevelEnum.Notice)
                    return MachineState.Alarm;
                
            }
            catch (Exception oEx)
            {
                // After one failed alarm query, alarm checking is turned off so later state polls
                // do not repeat the failing call and the log entry.
                m_CheckForAlarmFlag = false;
                this.OnLogError("Alarm not supported on this Lorvelio, message was: " + oEx.Message + "\r\nStack: " + oEx.StackTrace);
            }

            // catch all
            return MachineState.Ready;
        }

        /// <summary>
        /// returns the current alarm info
        /// for an Lorvelio control
        /// </summary>
        /// <returns>LorvelioAlarm class containing alarm information</returns>
        // ReSharper disable once InconsistentNaming
        public IAlarm GetAlarmInfo()
        {
            // Returns null when the control reports no alarm or the query fails, so callers must
            // handle null.
            LorvelioAlarm returnValue = null;
            try
            {
                // attempt to get the current alarm information
                var alarm = m_LorvelioMachineTerminalConnection.GetCurrentAlarm();

                if (alarm != null)
                {
                    // Unlike the state check, this wraps every alarm, including notice-level ones
                    // and alarms with a null message.
                    returnValue = new LorvelioAlarm(alarm.AlarmMessage, alarm.AlarmCode, alarm.AlarmNumber);
                }
            }
            catch
            {
                OnLogError("Error attempting to retrieve Lorvelio alarm message");
            }

            return returnValue;
        }

        MachineState ILorvelioAPI.GetMachineState()
        {
            // Each check returns as soon as it finds a state, so alarm and emergency stop come
            // before feed hold, feed hold comes before running, and running comes before the
            // operation mode.
            MachineState returnValue;

            // check flag to prevent unnecessary calls
            if (m_CheckForAlarmFlag)
            {
                // check to see if there is an active alarm or emergency
                returnValue = this.IsAlarmOrEmergencyStop();
                // Ready from the alarm check only means nothing was found, so the remaining checks
                // still run.
                if (returnValue != MachineState.Ready)
                {
                    // return the alarm/emergency state
                    return returnValue;
                }
            }

            // check for feed hold
            try
            {
                // A failed feed-hold query is logged and the method goes on to the later checks
                // without reporting feed hold.
                if (m_MachineAxis.GetFeedHold())
                {
                    return MachineState.Feed_Hold;
                }
            }
            catch (Exception oEx)
            {
                // raise log error event
                this.OnLogError("Requesting Axis status failed, message was: " + oEx.Message + "\r\nStack: " + oEx.StackTrace);
            }

            // check for running
            try
            {
                var vReturnValue = m_LorvelioMachineTerminalConnection.GetExecutionMode();

                if (vReturnValue == ExecutionModeEnum.Start)
                {
                    // When both the actual spindle rate and the cutting feedrate are below 1, the
                    // method blocks the calling thread for 10 seconds and reads them again. For
                    // example, spindle 0 and feed 0.5 on both reads gives In_Cycle_Pause, while
                    // spindle 800 on the second read gives In_Cycle.
                    if (m_Spindle.GetActualSpindlerate() < 1 && m_MachineAxis.GetActualFeedrate(FeedrateTypeEnum.Cutting) < 1)
                    {
                        // check again after 10 seconds
                        System.Threading.Thread.Sleep(TimeSpan.FromSeconds(10));

                        if (m_Spindle.GetActualSpindlerate() < 1 && m_MachineAxis.GetActualFeedrate(FeedrateTypeEnum.Cutting) < 1)
                        {
                            // in cycle start but not moving..
                            return MachineState.In_Cycle_Pause;
                        }
                    }

                    return MachineState.In_Cycle;
                }
            }
            catch (Exception oEx)
            {
                // raise log error event
                this.OnLogError("Requesting Execution mode failed, message was: " + oEx.Message + "\r\nStack: " + oEx.StackTrace);
            }

            // check for mode
            try
            {
                var vReturnValue = m_LorvelioMachineTerminalConnection.GetOperationMode();

                // Operation modes other than Auto, Manual and MDI fall through to Machine_Offline,
                // as they also do when every query before this one has failed.
                switch (vReturnValue)
                {
                    case OperationModeEnum.Auto:
                        return MachineState.Auto_Mode;
                    case OperationModeEnum.Manual:
                        return MachineState.Manual_Mode;
                    case OperationModeEnum.MDI:
                        return MachineState.MDI_Mode;
                }
            }
            catch (Exception oEx)
            {
                // raise log error event
                this.OnLogError("Requesting Operation mode failed, message was: " + oEx.Message + "\r\nStack: " + oEx.StackTrace);
            }

            returnValue = MachineState.Machine_Offline;
            return returnValue;
        }

        string ILorvelioAPI.GetProgramName()
        {
            string programName;

            try
            {
                // attempt to get the program name from the api
                programName = m_MachineProgram.GetActiveProgramName().Trim().Replace(".MIN", "");
            }
            catch (Exception oEx)
            {
                // raise error log event
                OnLogError(string.Format("Error while attempting to get program name:\r\n{0}\r\nStack Trace:\r\n{1}", oEx.Message, oEx.StackTrace));

                // return default value
                programName = null;
            }

            return programName;
        }

        bool ILorvelioAPI.GetDigitalIOBit(bool input, int address, int byteIndex)
        {
            // Input true reads the input bits and false reads the output bits.
            IOTypeEnum IOType = IOTypeEnum.Input;

            if (!input)
            {
                IOType = IOTypeEnum.Output;
            }

            BitsEnum byteBitNumber = BitsEnum.Bit0;

            // byteIndex selects the bit: 1 to 15 map to Bit1 to Bit15, while 0, negative numbers
            // and 16 or more all read Bit0.
            switch (byteIndex)
            {
                case 1:
                    byteBitNumber = BitsEnum.Bit1;
                    break;
                case 2:
                    byteBitNumber = BitsEnum.Bit2;
                    break;
                case 3:
                    byteBitNumber = BitsEnum.Bit3;
                    break;
                case 4:
                    byteBitNumber = BitsEnum.Bit4;
                    break;
                case 5:
                    byteBitNumber = BitsEnum.Bit5;
                    break;
                case 6:
                    byteBitNumber = BitsEnum.Bit6;
                    break;
                case 7:
                    byteBitNumber = BitsEnum.Bit7;
                    break;
                case 8:
                    byteBitNumber = BitsEnum.Bit8;
                    break;
                case 9:
                    byteBitNumber = BitsEnum.Bit9;
                    break;
                case 10:
                    byteBitNumber = BitsEnum.Bit10;
                    break;
                case 11:
                    byteBitNumber = BitsEnum.Bit11;
                    break;
                case 12:
                    byteBitNumber = BitsEnum.Bit12;
                    break;
                case 13:
                    byteBitNumber = BitsEnum.Bit13;
                    break;
                case 14:
                    byteBitNumber = BitsEnum.Bit14;
                    break;
                case 15:
                    byteBitNumber = BitsEnum.Bit15;
                    break;
            }

            // attempt to get the I/O value
            OnOffStateEnum bitValue = m_DigitalIO.GetBitIO(IOType, address, byteBitNumber);

            // Any state other than Off is reported as active.
            return bitValue != OnOffStateEnum.Off;
        }
        #endregion

        #region Events

        // ReSharper disable once InconsistentNaming
        public event EventHandler<DeviceLogEventArgs> LogError;
        public event EventHandler<DeviceLogEventArgs> LogTrace;

        private void OnLogTrace(string message)
        {
            if (LogTrace == null)
            {
                return;
            }

            var e = new DeviceLogEventArgs(message);
            LogTrace(this, e);
        }

        /// <summary>
        /// With no subscribers the message is dropped; otherwise the handlers run synchronously on
        /// the calling thread before the wrapper method continues.
        /// </summary>
        private void OnLogError(string message)
        {
            if (LogError == null)
            {
                return;
            }

            var e = new DeviceLogEventArgs(message);
            LogError(this, e);
        }
        #endregion

    }
}
