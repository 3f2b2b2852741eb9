using System;
using System.Globalization;
using Predator.CNCService.Plugins;
using System.Threading;

namespace LorvelioComponent_21
{
    /// <summary>
    /// Provides a wrapper to the Lorvelio terminal connection
    /// </summary>
    class LorvelioWrapGrinder : ILorvelioAPI
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public LorvelioWrapGrinder()
        { }

        #region Private Members

        /// <summary>
        /// Provides the instance of the Lorvelio terminal connection
        /// </summary>
        private Lorvelio.CGDATAPI.DataAPI.CMachine m_LorvelioMachineTerminalConnection;

        /// <summary>
        /// Provides connection to Lorvelio axis
        /// </summary>
        private Lorvelio.CGDATAPI.DataAPI.CAxis m_MachineAxis;

        /// <summary>
        /// Provides connection to Lorvelio program
        /// </summary>
        private Lorvelio.CGDATAPI.DataAPI.CProgram m_MachineProgram;

        /// <summary>
        /// Provides connection to Lorvelio workpiece
        /// </summary>
        private Lorvelio.CGDATAPI.DataAPI.CWorkpiece m_Workpiece;

        /// <summary>
        /// Provides connection to Lorvelio Variables
        /// </summary>
        private Lorvelio.CGDATAPI.DataAPI.CVariables m_Variables;

        /// <summary>
        /// Provides connection to Lorvelio Spindle
        /// </summary>
        private Lorvelio.CGDATAPI.DataAPI.CSpindle m_Spindle;

        /// <summary>
        /// Provides connection to Lorvelio Digital IO
        /// </summary>
        private Lorvelio.CGDATAPI.DataAPI.CIO m_DigitalIO;

        /// <summary>
        /// Holds the work piece counter
        /// </summary>
        private Lorvelio.CGDATAPI.Enumerations.WorkpieceCounterEnum m_WorkPieceCounterName;

        /// <summary>
        /// Flag indicates if the machine is connected or not, true if connected, false if not.
        /// </summary>
        private bool m_ConnectedFlag = false;

        private bool m_CheckForAlarmFlag = true;

        #endregion

        /// <summary>
        /// Get/Set the flag to check for an alarm, default to true
        /// </summary>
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

        /// <summary>
        /// Gets the block number of the program currently executing
        /// </summary>
        /// <returns>The current block number</returns>
        int ILorvelioAPI.GetProgramLineNumber()
        {
            return m_MachineProgram.GetCurrentBlockNumber();
        }

        /// <summary>
        /// Gets if the machine is connected
        /// </summary>
        bool ILorvelioAPI.IsConnected
        {
            get
            {
                return m_ConnectedFlag;
            }
        }

        /// <summary>
        /// Gets the spindle load
        /// </summary>
        /// <returns>The spindle load</returns>
        double ILorvelioAPI.GetSpindleLoad()
        {
            return m_Spindle.GetSpindleLoad();
        }

        /// <summary>
        /// Connects to the Lorvelio machine
        /// </summary>
        /// <returns>true on sucessful connnection, otherwise false</returns>
        bool ILorvelioAPI.Connect(bool isRightOrSingle)
        {
            try
            {
                //open a connection to the machine
                m_LorvelioMachineTerminalConnection = new Lorvelio.CGDATAPI.DataAPI.CMachine();
                // Init must run before the other API objects are created. If anything here throws,
                // the connection stays marked as disconnected and the objects may be only partly
                // set up.
                m_LorvelioMachineTerminalConnection.Init();

                m_DigitalIO = new Lorvelio.CGDATAPI.DataAPI.CIO();

                m_MachineAxis = new Lorvelio.CGDATAPI.DataAPI.CAxis();
                m_MachineProgram = new Lorvelio.CGDATAPI.DataAPI.CProgram();
                m_Workpiece = new Lorvelio.CGDATAPI.DataAPI.CWorkpiece();
                m_Variables = new Lorvelio.CGDATAPI.DataAPI.CVariables();
                m_Spindle = new Lorvelio.CGDATAPI.DataAPI.CSpindle();
                
            }
            catch (Exception ex)
            {
                OnLogError(ex.Message);
                m_ConnectedFlag = false;
                return false;
            }

            // Set only after every API object has been created without an exception. Disconnect
            // clears this flag once the connection is closed.
            m_ConnectedFlag = true;

            return true;
        }

        /// <summary>
        /// Closes the connection to the Lorvelio machine
        /// </summary>
        /// <returns>True if the close was successful.</returns>
        bool ILorvelioAPI.Disconnect()
        {
            try
            {
                if (m_LorvelioMachineTerminalConnection != null)
                {
                    m_LorvelioMachineTerminalConnection.Close();
                }

                m_ConnectedFlag = false;
            }
            catch
            {
                // Any exception from Close is swallowed and reported only as false, with nothing
                // logged.
                return false;
            }

            return true;
        }

        /// <summary>
        /// Get the current alarm.
        /// </summary>
        /// <returns>The alarm code and message.</returns>
        public Predator.CNCService.Plugins.State_Machines.IAlarm GetAlarmInfo()
        {
            LorvelioAlarm alarm = null;

            try
            {
                string alarmCode = string.Empty;
                string alarmMessage = string.Empty;
                int severityLevel = 0;

                // The controller returns a single message string, and it is passed as the alarm
                // code. The message is left empty and the severity stays 0.
                alarmCode = m_LorvelioMachineTerminalConnection.GetCurrentAlarmMessage();

                alarm = new LorvelioAlarm(alarmCode, alarmMessage, severityLevel);
            }
            catch
            {
                OnLogError("Error attempting to retrieve Lorvelio alarm message");
            }

            // Returns null when reading the alarm fails, so callers have to handle a null alarm.
            return alarm;
        }

        /// <summary>
        /// Checks if the machine is in alarm or emergency stop
        /// </summary>
        /// <returns>The alarm state of the machine</returns>
        private Predator.CNCService.Plugins.State_Machines.MachineState IsAlarmOrEmergencyStop()
        {
            try
            {
                string alarmMessage = string.Empty;

                alarmMessage = m_LorvelioMachineTerminalConnection.GetCurrentAlarmMessage();
                if (alarmMessage == null)
                    return Predator.CNCService.Plugins.State_Machines.MachineState.Uknown;

                alarmMessage = alarmMessage.ToLower().Trim();
                
                // An empty message means there is no alarm. Uknown tells GetMachineState to go on
                // and check the execution and operation modes.
                if (string.IsNullOrWhiteSpace(alarmMessage))
                {
                    return Predator.CNCService.Plugins.State_Machines.MachineState.Uknown;
                }

                if (alarmMessage.Contains("emergency") && alarmMessage.Contains("stop"))
                {
                    return Predator.CNCService.Plugins.State_Machines.MachineState.EmergencyStop;
                }                
            }
            catch (Exception ex)
            {
                // After one failure the alarm check is turned off for the rest of the session, so
                // GetMachineState skips it from then on. This call still returns Alarm.
                m_CheckForAlarmFlag = false;
                OnLogError("Alarm not supported on this Lorvelio, message was: " + ex.Message + "\r\nStack: " + ex.StackTrace);
            }
            
            // Reached both for any non-empty message that is not an emergency stop and after an
            // exception.
            return Predator.CNCService.Plugins.State_Machines.MachineState.Alarm;
        }

        /// <summary>
        /// Gets the current machine state
        /// </summary>
        /// <returns>the current machine state</returns>
        Predator.CNCService.Plugins.State_Machines.MachineState ILorvelioAPI.GetMachineState()
        {
            if (m_CheckForAlarmFlag)
            {
                Predator.CNCService.Plugins.State_Machines.MachineState interrogatedState = this.IsAlarmOrEmergencyStop();

                // Uknown, spelled this way, is the "no alarm" value from IsAlarmOrEmergencyStop.
                // This is a different value from Unknown, which is returned at the end of this
                // method.
                if (interrogatedState != Predator.CNCService.Plugins.State_Machines.MachineState.Uknown)
                {
                    return interrogatedState;
                }
            }            

            try
            {
                Lorvelio.CGDATAPI.Enumerations.ExecutionModeEnum executionMode = this.m_LorvelioMachineTerminalConnection.GetExecutionMode();
                // CutAndFeed with both spindle and feed below 1 is not trusted as a cycle right
                // away. The rates are sampled again after a wait, and the state is Idle only if
                // both are still below 1.
                if (executionMode == Lorvelio.CGDATAPI.Enumerations.ExecutionModeEnum.CutAndFeed)
                {
                    //check some further status to make sure is it in cycle
                    if (m_Spindle.GetActualSpindlerate() < 1 && m_MachineAxis.GetActualFeedrate() < 1)
                    {
                        // Blocks the calling thread for 10 seconds, which delays this poll by that
                        // amount whenever the machine is in CutAndFeed but not moving.
                        System.Threading.Thread.Sleep(TimeSpan.FromSeconds(10));
                        if (m_Spindle.GetActualSpindlerate() < 1 && m_MachineAxis.GetActualFeedrate() < 1)
                        {
                            return Predator.CNCService.Plugins.State_Machines.MachineState.Idle;
                        }
                        
                    }
                    // Reached when either rate is at least 1, either on the first check or after
                    // the wait.
                    return Predator.CNCService.Plugins.State_Machines.MachineState.Cycle;
                }
            }
            catch (Exception ex)
            {
                // If reading the execution mode fails, the error is logged and the method still
                // falls through to the operation mode check.
                OnLogError("Requesting Execution mode failed, message was: " + ex.Message + "\r\nStack: " + ex.StackTrace);
                
            }

            try
            {
                Lorvelio.CGDATAPI.Enumerations.OperationModeEnum operationMode = this.m_LorvelioMachineTerminalConnection.GetOperationMode();
                // Only Automatic, Hand and Jog are mapped. Any other mode, or a failed read, ends
                // as Unknown.
                switch (operationMode)
                {
                    case Lorvelio.CGDATAPI.Enumerations.OperationModeEnum.Automatic:
                        {
                            return Predator.CNCService.Plugins.State_Machines.MachineState.Auto;
                        }
                    case Lorvelio.CGDATAPI.Enumerations.OperationModeEnum.Hand:
                        {
                            return Predator.CNCService.Plugins.State_Machines.MachineState.Manual;
                        }
                    case Lorvelio.CGDATAPI.Enumerations.OperationModeEnum.Jog:
                        {
                            return Predator.CNCService.Plugins.State_Machines.MachineState.MPG;
                        }
                }
            }
            catch (Exception ex)
            {
                OnLogError("Requesting Operation mode failed, message was: " + ex.Message + "\r\nStack: " + ex.StackTrace);
            }

            return Predator.CNCService.Plugins.State_Machines.MachineState.Unknown;
        }

        /// <summary>
        /// Gets the program name of the currently running program
        /// </summary>
        /// <returns>program name</returns>
        string ILorvelioAPI.GetProgramName()
        {
            try
            {
                //Get the program from the machine and remove .min if it exists
                return this.m_MachineProgram.GetActiveProgramName().Trim().Replace(".MIN", "");
            }
            catch (Exception ex)
            {
                OnLogError(string.Format("Error while attempting to get program name:\r\n{0}\r\nStack Trace:\r\n{1}", ex.Message, ex.StackTrace));
                return null;
            }
            
        }

        /// <summary>
        /// Gets the value of a workpiece counter
        /// </summary>
        /// <returns>The counter value, 0 if the counter is unknown or could not be read</returns>
        int ILorvelioAPI.GetPartCounter(string counter)
        {
            if (string.IsNullOrEmpty(counter))
            {
                return 0;
            }

            int count;

            // Only the exact upper-case letters A to D are accepted. Any other text, such as "a",
            // returns 0 without reading the controller.
            switch (counter)
            {
                case "A":
                    {
                        m_WorkPieceCounterName = Lorvelio.CGDATAPI.Enumerations.WorkpieceCounterEnum.A;
                        break;
                    }
                case "B":
                    {
                        m_WorkPieceCounterName = Lorvelio.CGDATAPI.Enumerations.WorkpieceCounterEnum.B;
                        break;
                    }
                case "C":
                    {
                        m_WorkPieceCounterName = Lorvelio.CGDATAPI.Enumerations.WorkpieceCounterEnum.C;
                        break;
                    }
                case "D":
                    {
                        m_WorkPieceCounterName = Lorvelio.CGDATAPI.Enumerations.WorkpieceCounterEnum.D;
                        break;
                    }
                default:
                    {
                        m_WorkPieceCounterName = Lorvelio.CGDATAPI.Enumerations.WorkpieceCounterEnum.A;
                        return 0;
                    }
            }

            try
            {
                // A read failure is logged and reported as 0, which cannot be told apart from a
                // real count of 0.
                count = m_Workpiece.GetWorkpieceCounter(m_WorkPieceCounterName);
            }
            catch (Exception ex)
            {
                OnLogError(string.Format("Failed to get part count, error was:\r\n{0}\r\nStack Trace:\r\n{1}", ex.Message, ex.StackTrace));
                count = 0;
            }

            return count;
        }

        /// <summary>
        /// Gets the actual feed rate
        /// </summary>
        /// <returns>The actual feed rate</returns>
        double ILorvelioAPI.GetActualFeedRate()
        {
           return m_MachineAxis.GetActualFeedrate();
        }

        /// <summary>
        /// Gets the programmed feed rate
        /// </summary>
        /// <returns>The commanded feed rate</returns>
        double ILorvelioAPI.GetProgrammedFeedRate()
        {
            return m_MachineAxis.GetCommandFeedrate();
        }

        /// <summary>
        /// Gets the feed rate override
        /// </summary>
        /// <returns>The feed rate override</returns>
        int ILorvelioAPI.GetFeedRateOverride()
        {
            return m_MachineAxis.GetFeedrateOverride();
        }

        /// <summary>
        /// Gets the spindle override
        /// </summary>
        /// <returns>The spindle override, 0 if it could not be read</returns>
        int ILorvelioAPI.GetSpindleOverride()
        {
            int spindleOverride = 0;
            try
            {
                // Failures are swallowed without logging, and the result is 0.
                spindleOverride = m_Spindle.GetSpindlerateOverride();
                this.OnLogTrace("Spindle override: " + spindleOverride.ToString());
            }
            catch { }
            return spindleOverride;
        }

        /// <summary>
        /// Gets the actual spindle rate
        /// </summary>
        /// <returns>The actual spindle rate</returns>
        double ILorvelioAPI.GetActualSpindleRate()
        {
            return m_Spindle.GetActualSpindlerate();
        }

        /// <summary>
        /// Gets the programmed spindle rate
        /// </summary>
        /// <returns>The commanded spindle rate</returns>
        double ILorvelioAPI.GetProgrammedSpindleRate()
        {
            return m_Spindle.GetCommandSpindlerate();
        }

        /// <summary>
        /// Get Global variable value
        /// </summary>
        /// <param name="macroVariableNumber">The Lorvelio Macro variable number from the Global variables configuration</param>
        /// <returns>The value in Global variables</returns>
        string ILorvelioAPI.GetGlobalVariableValue(uint macroVariableNumber)
        {
            try
            {
                // Casting a value above int.MaxValue gives a negative number unless the code runs
                // in a checked context.
                double returnValue = m_Variables.GetCommonVariableValue((int)macroVariableNumber);
                
                // Infinity is reported as the text "NaN", and so is an exception. A real NaN value
                // formats as "NaN" in the invariant culture, so all three cases look the same to
                // the caller.
                if (Double.IsInfinity(returnValue))
                {
                    return "NaN";
                }
                // Uses the invariant culture so the decimal separator is always a dot, whatever
                // the locale of the host.
                return returnValue.ToString(CultureInfo.InvariantCulture);
            }            
            catch
            {
                return "NaN";
            }
        }

        /// <summary>
        /// Gets the value of the bit on the digital IO status
        /// </summary>
        /// <param name="input">True if the address is input, false if output</param>
        /// <param name="address">The address of the word to get the bit out of</param>
        /// <param name="byteIndex">The index of the IO bit (0-15)</param>
        /// <returns>the state of the bit on or off</returns>
        bool ILorvelioAPI.GetDigitalIOBit(bool input, int address, int byteIndex)
        {
            Lorvelio.CGDATAPI.Enumerations.IOTypeEnum ioType = Lorvelio.CGDATAPI.Enumerations.IOTypeEnum.Output;
            
            if (input)
            {
                ioType = Lorvelio.CGDATAPI.Enumerations.IOTypeEnum.Input;
            }

            Lorvelio.CGDATAPI.Enumerations.BitsEnum bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit0;
            
            // Indexes outside 0 to 15 quietly read Bit0 instead of failing.
            switch (byteIndex)
            {
                case 0:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit0;
                        break;
                    }
                case 1:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit1;
                        break;
                    }
                case 2:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit2;
                        break;
                    }
                case 3:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit3;
                        break;
                    }
                case 4:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit4;
                        break;
                    }
                case 5:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit5;
                        break;
                    }
                case 6:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit6;
                        break;
                    }
                case 7:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit7;
                        break;
                    }
                case 8:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit8;
                        break;
                    }
                case 9:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit9;
                        break;
                    }
                case 10:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit10;
                        break;
                    }
                case 11:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit11;
                        break;
                    }
                case 12:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit12;
                        break;
                    }
                case 13:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit13;
                        break;
                    }
                case 14:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit14;
                        break;
                    }
                case 15:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit15;
                        break;
                    }
                default:
                    {
                        bitNumber = Lorvelio.CGDATAPI.Enumerations.BitsEnum.Bit0;
                        break;
                    }
            }

            Lorvelio.CGDATAPI.Enumerations.OnOffStateEnum onOffState = m_DigitalIO.GetBitIO(ioType, address, bitNumber);

            // Only Off maps to false. Every other state the API returns is treated as on.
            if (onOffState == Lorvelio.CGDATAPI.Enumerations.OnOffStateEnum.OFF)
            {
                return false;
            }
            else
            {
                return true;
            }
        }

        /// <summary>
        /// Raised when an error is logged
        /// </summary>
        public event EventHandler<DeviceLogEventArgs> LogError;

        /// <summary>
        /// Raised when a trace message is logged
        /// </summary>
        public event EventHandler<DeviceLogEventArgs> LogTrace;

        /// <summary>
        /// Logs a trace event
        /// </summary>
        /// <param name="message">trace message</param>
        private void OnLogTrace(string message)
        {
            // Both log helpers do nothing when no handler is attached, so errors are dropped
            // unless someone subscribes.
            if (LogTrace == null) return;
            DeviceLogEventArgs e = new DeviceLogEventArgs(message);
            LogTrace(this, e);
        }

        /// <summary>
        /// Logs an error event
        /// </summary>
        /// <param name="message">Error message</param>
        private void OnLogError(string message)
        {
            if (LogError == null) return;
            DeviceLogEventArgs e = new DeviceLogEventArgs(message);
            LogError(this, e);
        }
    }
}
