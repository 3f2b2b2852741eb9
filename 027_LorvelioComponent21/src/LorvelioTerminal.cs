using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Terminals;

namespace LorvelioComponent_21
{
    /// <summary>
    /// Poll-based terminal for one machine: each poll reconnects if needed, reads state and values,
    /// emits change messages, then disconnects.
    /// </summary>
    public class LorvelioTerminal : PollBasedTerminal
    {
        #region "Member Properties"
        private ILorvelioAPI m_LorvelioConnector;
        private LorvelioComponent_21.Configuration.LorvelioMachineConfig m_Configuration;
        private DeviceStateMachine m_StateMachine = new DeviceStateMachine();
        private bool m_ReportOnce;
        #endregion //end member properties

        #region "Overrides"
        
        /// <summary>
        /// Reports not responding only while the status state machine sits in NoResponse; any other
        /// state counts as responding.
        /// </summary>
        protected override bool isProtocolResponding()
        {
            if (m_StateMachine.StatusState.CurrentState == MachineState.NoResponse)
            {
                return false;
            }
            return true;
        }
        
        /// <summary>
        /// Runs one poll cycle. The connector is rebuilt on every poll that finds it disconnected,
        /// and the session is closed at the end of each successful pass.
        /// </summary>
        protected override void ProtocolPoll()
        {
            // Rebuilding here carries the previous CheckForAlarm value over to the new connector
            // object; a connector that is still connected is kept, so its session is not left open.
            if (m_LorvelioConnector == null || !m_LorvelioConnector.IsConnected)
            {
                LoadLorvelioConnector(m_Configuration.MachineKind);                                        //check lorvelio conn
            }
            if (m_LorvelioConnector == null)
            {
                // The connector failure is logged only once; after that the poll returns quietly
                // until a connector is created.
                if (!m_ReportOnce)
                {
                    this.OnLogError("Lathe / mill / grinder connector failed.");
                }
                m_ReportOnce = true;
                return;
            }
            if (!m_LorvelioConnector.IsConnected)
            {
                // A failed connect ends this poll without logging here; the next poll tries again.
                bool lbStatus = m_LorvelioConnector.Connect(m_Configuration.RightOrSingleMachine);
                if (lbStatus == false)
                {
                    return;
                }
            }

            try
            {
                // The state must be read first, because the Executing check below depends on the
                // state this call sets. The returned stay-connected flag is not used here.
                bool lbStatus = ProcessStateChange();                                               //process the change and return status machine info
                ProcessCustomVariables();
                ProcessDigitalIO();
                ProcessProgramName();
                ProcessProgramNumber();
                ProcessPartCounter();
                // Overrides, line number, feed, spindle and load are read only while executing;
                // otherwise the state machine gets a non-cycle reset.
                if (m_StateMachine.StatusState.CurrentState == MachineState.Executing)
                {
                    ProcessFeedRateOverride();
                    ProcessSpindleOverride();
                    ProcessProgramLine();
                    ProcessFeedRateOutput();
                    ProcessSpindleOutput();
                    ProcessSpindleLoadOutput();
                }
                else
                {
                    m_StateMachine.NonCycleReset();
                }
                // Disconnect is reached only when every step succeeded; after an exception the
                // connection stays open and the next poll skips Connect.
                m_LorvelioConnector.Disconnect();
            }
            catch (Exception ex)
            {
                this.OnLogError(ex.StackTrace + " \r\n" + ex.Message);
            }
        }

        /// <summary>
        /// load the config settings 
        /// </summary>
        protected override bool ProtocolLoadSettings(Predator.CNCService.Plugins.DeviceConfig machineConfig)
        {
            // Configuration must be loaded before the connector, because the machine kind comes
            // from it.
            m_Configuration = new Configuration.LorvelioMachineConfig(ref machineConfig);                  //get the settings to local
            if (!LoadLorvelioConnector(m_Configuration.MachineKind))
            {
                return false;
            }
            // The state machines must be initialized before the macro and digital I/O loaders,
            // which write into their members.
            m_StateMachine.InitializeStateMachine(ref m_Configuration.MachineStatus, ref m_Configuration.ConnectionStatus);     //initialize status and connection state machines, based on settings data
            m_StateMachine.InitializeCounters(ref m_Configuration.Counters);                            //initialize counter
            m_StateMachine.InitializeSpindleFeedRapid(ref m_Configuration.SpindleAndFeed);             //initialize spindle
            LoadMacroVariables(ref m_Configuration.MacroVariables);
            LoadDigitalIO(ref m_Configuration.DigitalIO);
            this.PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();
            EnterpriseFeatureLogging();

            return true;
        }

        /// <summary>
        /// connect to the machine
        /// </summary>
        protected override bool ProtocolConnect()
        {
            try
            {
                // Any exception from Connect is logged and polling still starts, so this method
                // always reports success.
                m_LorvelioConnector.Connect(m_Configuration.RightOrSingleMachine);
            }
            catch (Exception ex)
            {
                // This covers a null connector reached through Connect throwing above; in that
                // case the error is logged without a Disconnect.
                if (m_LorvelioConnector != null)
                {
                    m_LorvelioConnector.Disconnect();
                }
                this.OnLogError(Resources.FailInitializeStateErrorMessage, ex.Message, ex.StackTrace);
            }
            StartPolling();
            return true;
        }

        /// <summary>
        /// disconnect from the machine
        /// </summary>
        protected override bool ProtocolDisconnect()
        {
            StopPolling();
            return true;
        }
        #endregion //end overrides

        #region setting functions
        /// <summary>
        /// move the macro variable data to the states object
        /// </summary>
        void LoadMacroVariableByIndex( int index, bool enabledState, string start, string end)
        {
            // Templates are stored even when the entry ends up disabled.
            this.m_StateMachine.MacroVariableState.StartTemplate[index] = StringHandling.EscapeSequence(start);
            this.m_StateMachine.MacroVariableState.EndTemplate[index] = StringHandling.EscapeSequence(end);
            // An entry whose start and end templates are both blank or null is forced off,
            // whatever its Enabled flag says.
            if (start == null || start.Trim() == string.Empty)
            {
                if (end == null || end.Trim() == string.Empty)
                {
                    this.m_StateMachine.MacroVariableState.EnabledState[index] = false;
                    return;
                }
            }
            this.m_StateMachine.MacroVariableState.EnabledState[index] = enabledState;
        }

        /// <summary>
        /// load the config file into the state machine object
        /// </summary>
        void LoadMacroVariables(ref LorvelioComponent_21.Configuration.LorvelioVariablesConfig variableConfig)
        {
            // One slot per configured entry; the indexes passed below follow the entry order.
            m_StateMachine.MacroVariableState = new MacroVariableStateMachine(variableConfig.Entries.Count);
            int i = 0;
            foreach (Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs.MacroVariableEntryConfig entryConfig in variableConfig.Entries)
            {
                LoadMacroVariableByIndex(i, entryConfig.Enabled, entryConfig.Start, entryConfig.End);
                i++;
            }
        }

        /// <summary>
        /// load the lorvelio connector
        /// </summary>
        bool LoadLorvelioConnector(string machineKind)
        {
            // Defaults to true when no earlier connector exists; otherwise the previous setting is
            // kept.
            bool useLastAlarm = true;
            try
            {
                if (m_LorvelioConnector != null)
                {
                    useLastAlarm = m_LorvelioConnector.CheckForAlarm;
                }
                // The match ignores case, so "Lathe", "LATHE" and "lathe" all select the lathe
                // wrapper. A null machine kind throws, which the catch turns into a logged false.
                switch (machineKind.ToLower())
                {
                    case "lathe":
                        m_LorvelioConnector = new LorvelioWrapLathe();
                        m_LorvelioConnector.CheckForAlarm = useLastAlarm;
                        m_LorvelioConnector.LogError += new EventHandler<DeviceLogEventArgs>(m_LorvelioConnector_LogError);
                        // Only the lathe wrapper has its trace output forwarded.
                        m_LorvelioConnector.LogTrace += new EventHandler<DeviceLogEventArgs>(m_LorvelioConnector_LogTrace);
                        break;
                    case "mill":
                        m_LorvelioConnector = new LorvelioWrapMill();
                        m_LorvelioConnector.CheckForAlarm = useLastAlarm;
                        m_LorvelioConnector.LogError += new EventHandler<DeviceLogEventArgs>(m_LorvelioConnector_LogError);
                        break;
                    case "grinder":
                        m_LorvelioConnector = new LorvelioWrapGrinder();
                        m_LorvelioConnector.CheckForAlarm = useLastAlarm;
                        m_LorvelioConnector.LogError += new EventHandler<DeviceLogEventArgs>(m_LorvelioConnector_LogError);
                        break;
                    default:
                        OnLogError("MachineKind must be one of the following: 'Lathe', 'Mill', or 'Grinder'");
                        return false;
                }
            }
            catch (Exception ex)
            {
                OnLogError("Error attempting to create machine connection to mill, lathe, or grinder.\r\n Is lathe / mill / grinder selected correctly?\r\nError was:\r\n" + ex.Message + "\r\n" + (ex.InnerException != null ? ex.InnerException.Message : string.Empty));
                return false;
            }
            return true;
        }

        /// <summary>
        /// add the digital IO settings to the status machine object based on Index
        /// </summary>
        void LoadDigitalIOIndex(int index, string start, string end)
        {
            HighLowStateMachine tempState = new HighLowStateMachine();
            tempState.HighTemplate = start;
            tempState.LowTemplate = end;
            this.m_StateMachine.DigitalIOState.Add(tempState);
        }

        /// <summary>
        /// add the digital io settings to the status machine object
        /// </summary>
        void LoadDigitalIO(ref Predator.CNCService.Plugins.Standard_Configurations.DigitalIOConfig digitalIOConfig)
        {
            // The list is rebuilt from scratch, so entries from an earlier load do not pile up.
            m_StateMachine.DigitalIOState = new List<HighLowStateMachine>();
            // Exactly 10 entries are read, so the configuration must hold at least 10 or the
            // indexer throws.
            for (int index = 0; index < 10; index++)
            {
                LoadDigitalIOIndex(index, digitalIOConfig.Entries[index].High, digitalIOConfig.Entries[index].Low);
            }
        }

        void m_LorvelioConnector_LogError(object sender, DeviceLogEventArgs e)
        {
            OnLogError(e.Message);
        }

        void m_LorvelioConnector_LogTrace(object sender, DeviceLogEventArgs e)
        {
            OnLogTrace(e.Message);
        }

        /// <summary>
        /// check that enterprise features are enabled in the enterprise version
        /// </summary>
        void EnterpriseFeatureLogging()
        {
            // Enterprise installs skip the check; other installs get one error per enabled entry
            // with Index 11 or above.
            if (isEnterprise())
            {
                return;
            }

            foreach (Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs.MacroVariableEntryConfig entryConfig in  this.m_Configuration.MacroVariables.Entries )
            {
                // Entries are still processed when this logs; ProcessCustomVariables applies its
                // own limit by position, not by Index.
                if (entryConfig.Index >= 11 && entryConfig.Enabled)
                {
                    this.OnLogError("Enterprise feature enabled on non-enterprise install: Variable: '{0}' - {1}", entryConfig.Index, entryConfig.Variable );
                }
            }

        }
        #endregion //end setting functions

        #region processing functions
        /// <summary>
        /// process the spindle data
        /// </summary>
        void ProcessSpindleLoadOutput()
        {
            if (!this.m_StateMachine.SpindleLoadState.Enabled)
            {
                return;
            }

            double rateValue = 0;
            try
            {
                // The value is held as a double because it can fall outside the range of an int.
                rateValue = m_LorvelioConnector.GetSpindleLoad();            //read the spindle load,  in certain instances this could go outside the range of an int.
            }
            catch (Exception ex)
            {
                OnLogError("Error while trying to read Spindle Load.\r\nMessage: {0}\r\nStack Trace: {1}", ex.Message, ex.StackTrace);
                return;
            }
            // The result is sent even when it is empty, and a line break is always appended.
            string resultData = m_StateMachine.SpindleLoadState.ChangeStateTo(rateValue);
            OnMessageReceived(string.Format("{0}\r\n", resultData));
        }

        /// <summary>
        /// process the program line number
        /// </summary>
        void ProcessProgramLine()
        {
            if( ! this.m_StateMachine.ProgramLineNumberState.Enabled )
            {
                return;
            }
            int lineNumber;
            try
            {
                // Any read failure skips this value quietly for this poll.
                lineNumber = m_LorvelioConnector.GetProgramLineNumber();      //read the program line number
            }
            catch (Exception)
            {
                return;
            }
            string resultData = m_StateMachine.ProgramLineNumberState.ChangeStateTo(lineNumber.ToString());
            OnMessageReceived(resultData);
        }
    
        /// <summary>
        /// process the state change value
        /// </summary>
        /// <returns>Should the terminal stay connected to the controller True/False</returns>
        bool ProcessStateChange()
        {
            // Alarm details are fetched only when the state after the override is Alarm; in every
            // other case null is passed.
            MachineState iState = GetMachineStateWithOverride();																																		//read the machine state
            IAlarm alarmInformation=null;
            if (iState == MachineState.Alarm)
            {
                alarmInformation = m_LorvelioConnector.GetAlarmInfo();
            }
            
            string resultData = m_StateMachine.StatusState.ChangeStateTo(iState, alarmInformation);                                                            //send the machine state to the state machine to determine if we need to send a change
            // The message goes out before the recovery check so the state change is reported
            // first.
            OnMessageReceived(resultData);                                                                                                                      //send the change looking for connects and disconnects
            // Logged once, on the poll where the state leaves NoResponse.
            if (m_StateMachine.StatusState.PreviousState == MachineState.NoResponse && m_StateMachine.StatusState.CurrentState != MachineState.NoResponse)     //check to see if the pervious stateis pending, and the current state is not
            {
                OnLogError("No longer receiving 'No Response' from machine.");                                                                          //log a message to the user if we are coming back online
            }
            
            if (iState == MachineState.NoResponse)                                                                                                              //if we are not responding, return failure
            {
                return false;
            }
            return true;                                                                                                                                        //all is well.
        }

        /// <summary>
        /// process a custom variable based on it's ordinal, and is variable number
        /// </summary>
        /// <param name="index">The Custom Varaible Ordinal</param>
        /// <param name="macroVariableNumber">The Custom Variable Number</param>
        void ProcessMacroVariable(int index, uint macroVariableNumber)
        {
            // The index must be within the slot count built by LoadMacroVariables.
            if(!this.m_StateMachine.MacroVariableState.EnabledState[index])
            {
                return;
            }
            try
            {
                //read the macro variable data
                string data = m_LorvelioConnector.GetGlobalVariableValue(macroVariableNumber);
                //create the actual string containing the start xml, the location, and the end xml, for ingress
                string resultData = m_StateMachine.MacroVariableState.VariableStateChange(index, data);
                // An empty result means nothing changed, so nothing is sent.
                if (!string.IsNullOrEmpty(resultData))
                {
                    OnMessageReceived(string.Format("{0}\r\n", resultData));
                }
            }
            catch (Exception ex)
            {
                OnLogError("\r\nError Processing Macro variable:\r\n" + ex.Message + "\r\n\r\n" + ex.StackTrace);
            }
        }

        void ProcessCustomVariables()
        {
            int index = 0;
            foreach (Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs.MacroVariableEntryConfig entryConfig in this.m_Configuration.MacroVariables.Entries)
            {
                // Non-enterprise installs process only the first 10 entries by position; for
                // example, 15 entries stop after index 9.
                if (index >= 10 && !this.isEnterprise())
                {
                    break;
                }
                ProcessMacroVariable(index, entryConfig.Variable);
                index++;
            }
        }

        /// <summary>
        /// process the digital IO
        /// </summary>
        void ProcessDigitalIO()
        {
            Predator.CNCService.Plugins.Standard_Configurations.DigitalIOConfig digIO = m_Configuration.DigitalIO;
            int index = 0;
            foreach( Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs.DigitalIOEntryConfig entryConfig in digIO.Entries)
            {
                // The position in the configuration list doubles as the index into DigitalIOState.
                ProcessDigitalIOByIndex( index, entryConfig.Enabled, entryConfig.AddressType, entryConfig.BitIndex, entryConfig.Address);
				index ++;
            }
        }

        /// <summary>
        /// process the state by digital IO index
        /// </summary>
        void ProcessDigitalIOByIndex(int index, bool enabled, string ioType, string bitIndex, uint address)
        {
            if (!enabled)
            {
                return;
            }
            bool inputParameter = false;
            // The match is exact and case-sensitive; any other value, including "input", reads an
            // output.
            if (ioType == "Input")
            {
                inputParameter = true;
            }
            // Turns text like "Bit 3" into 3. If the text does not parse, TryParse leaves 0, so
            // bit 0 is read without any error. A null bitIndex throws.
            bitIndex = bitIndex.ToLower();
            bitIndex = bitIndex.Replace("bit", string.Empty);
            bitIndex = bitIndex.Trim();
            int bitAsIndex=0;
            int.TryParse(bitIndex, out bitAsIndex);
            // Casting the address from uint to int would wrap values above int.MaxValue to
            // negative numbers.
            bool data = m_LorvelioConnector.GetDigitalIOBit(inputParameter, (int)address, bitAsIndex);
            string resultData = m_StateMachine.DigitalIOState[index].ChangeStateTo(data);
            OnMessageReceived( resultData);
        }

        /// <summary>
        /// process the spindle data
        /// </summary>
        void ProcessSpindleOutput()
        {
            if (!m_Configuration.SpindleAndFeed.SpindleEnable)
            {
                return;		//if we are not worried about spindle data, return.
            }
            // A null output tag throws on Trim here instead of returning.
            if (string.IsNullOrEmpty(m_Configuration.SpindleAndFeed.SpindleOutput.Trim()))
            {
                return;     //nowhere to set, so return
            }

            double rateValue = m_LorvelioConnector.GetActualSpindleRate();            //read the actual spindle rate, could be a value greater then in can be held in an int
            // NaN is logged and skipped so it never reaches the state machine.
            if (double.IsNaN(rateValue))
            {
                OnLogError(Predator.CNCService.Plugins.Resources.SpindleSpeedRequestErrorMessage, "Not a Number");
                return;
            }
            string resultData = m_StateMachine.SpindleState.ChangeStateTo(rateValue);
            if (string.IsNullOrEmpty(resultData))
            {
                return;
            }
            OnMessageReceived(resultData + "\r\n");
        }

        /// <summary>
        /// process the feed rate data
        /// </summary>
        void ProcessFeedRateOutput()
        {
            //if the feed rate is not to be output..
            if (m_Configuration.SpindleAndFeed.FeedRateEnable == false)
            {
                return;     //... get outta there.
            }
            //if the tag for the feed rate is empty...
            if (string.IsNullOrEmpty(m_Configuration.SpindleAndFeed.FeedRateOutput.Trim()))
            {
                return;     //... get outta there.
            }

            // No spindle or feed read in this class is wrapped in a try; a throw here ends the
            // rest of the poll through the caller's catch.
            double rateValue = m_LorvelioConnector.GetActualFeedRate();
            if (double.IsNaN(rateValue))
            {
                OnLogError(Predator.CNCService.Plugins.Resources.FeedRateSpeedRequestErrorMessage, "Not a Number");
                return;
            }
            //determine if the change value has triggered a message to be sent
            string resultData = m_StateMachine.FeedRateState.ChangeStateTo(rateValue);
            // Unlike the spindle path, this sends even when the result is empty.
            OnMessageReceived(resultData + "\r\n");
        }

        /// <summary>
        /// process the spindle override
        /// </summary>
        void ProcessSpindleOverride()
        {
            if (m_Configuration.SpindleAndFeed.SpindleOverrideEnable == false)          //if the spindle override isnt enabled...
            {
                return;     //... get outta there.
            }
            //if there wasn't a beginning and end program number..
            if (string.IsNullOrEmpty(m_Configuration.SpindleAndFeed.EndSpindleOverride.Trim()) &&
                string.IsNullOrEmpty(m_Configuration.SpindleAndFeed.StartSpindleOverride.Trim()))
            {
                return;     //... get outta there. Nowhere to send this data.
            }
            //process spindle override
            int spindleOverride = m_LorvelioConnector.GetSpindleOverride();
            //create output xml 
            string resultData = m_StateMachine.SpindleOverrideState.ChangeStateTo((short)spindleOverride);
            //if we didn't get data, or if there wasn't data, get outta here...
            if (string.IsNullOrEmpty(resultData))
            {
                return;
            }
            OnMessageReceived(resultData + "\r\n");                                         //process the message through plugin.
        }

        /// <summary>
        /// process the feed rate override
        /// </summary>
        void ProcessFeedRateOverride()
        {
            if (m_Configuration.SpindleAndFeed.FeedRateOverrideEnable == false)             //if the feed rate ofridde isnt enabled...
            {
                return;     //... get outta there.
            }
            //if there wasn't a beginning and end program number..
            if (string.IsNullOrEmpty(m_Configuration.SpindleAndFeed.EndFeedRateOverride.Trim()) &&
                string.IsNullOrEmpty(m_Configuration.SpindleAndFeed.StartFeedRateOverride.Trim()))
            {
                return;     //... get outta there. Nowhere to send this data.
            }
            int feedRateOverride = m_LorvelioConnector.GetFeedRateOverride();                  //process the feed rate override
            //create output xml
            string resultData = m_StateMachine.FeedRateOverrideState.ChangeStateTo((short)feedRateOverride);
            OnMessageReceived(resultData + "\r\n");                                         //process the message through plugin.
        }

        /// <summary>
        /// process the program number
        /// </summary>
        void ProcessProgramNumber()
        {
            //if we are not worried about the program number..
            if (string.IsNullOrEmpty(m_Configuration.Counters.StartProgramNumber.Trim()) &&
                string.IsNullOrEmpty(m_Configuration.Counters.EndProgramNumber.Trim()))
            {
                return;     //... get outta here
            }
            // The program number comes from the program name, not from a separate number read.
            string programNumber = m_LorvelioConnector.GetProgramName();                          //get the program number
            if (programNumber == null)
            {
                return;     //... get outta there.
            }
            // The value is lowercased and every leading 'o' is stripped. For example, "O1234.LEFT"
            // becomes "1234.left" and then "1234".
            programNumber = programNumber.ToLower().TrimStart('o');                               //move the "O" off the leading edge, if it's there
            if (programNumber.EndsWith(".left"))
            {
                // Only a trailing ".left" suffix is removed.
                programNumber = programNumber.Remove(programNumber.LastIndexOf(".left"));
            }
            string resultData = m_StateMachine.ProgramNumberState.ChangeStateTo(programNumber);
            OnMessageReceived(resultData);
        }

        /// <summary>
        /// process the program name
        /// </summary>
        void ProcessProgramName()
        {
            //if we are not worried aboiut the program name..
            if (string.IsNullOrEmpty(m_Configuration.Counters.StartProgramName.Trim()) &&
                string.IsNullOrEmpty(m_Configuration.Counters.EndProgramName.Trim()))
            {
                return;     //... get outta here.
            }
            string programName = m_LorvelioConnector.GetProgramName();                         //get the program name
            if (programName == null)
            {
                return;     //... get outta there
            }
            string resultData = m_StateMachine.ProgramNameState.ChangeStateTo(programName);
            OnMessageReceived(resultData);
        }

        /// <summary>
        /// process the part count
        /// </summary>
        void ProcessPartCounter()
        {
            if (!this.m_StateMachine.PartCountState.Enabled)
			{
                return;
			}
            // The part counter is looked up by the configured counter name.
            int data = m_LorvelioConnector.GetPartCounter(m_Configuration.Counters.PartCounterName);
            string resultData = m_StateMachine.PartCountState.ChangeStateTo(data.ToString());
            OnMessageReceived(resultData);
        }

        /// <summary>
        /// get the machine state with the override procedures
        /// </summary>
        MachineState GetMachineStateWithOverride()
        {
            MachineState resultState = m_LorvelioConnector.GetMachineState();                                                                      //get the machine state
            
            // When this setting is CycleStopped or Alarm and the override signal is active, that
            // state is returned without checking what the machine reported.
            if (m_Configuration.MachineStatus.StatusToOverrideAsState == MachineState.CycleStopped)                                             //in case some machines don't differentiate between cycle start and program stop,
            {                                                                                                                                   //use override variables.
                switch (m_Configuration.Overrides.StatusOverrideType)
                {
                    case StatusOverrideType.DigitalIO:
                        if (IsDigitalIOOverride())
                        {
                            return MachineState.CycleStopped;                                                                                   //if this is the status we are to override
                        }
                        break;
                    case StatusOverrideType.Variable:
                        if (IsMacroVariableOverride())
                        {
                            return MachineState.CycleStopped;                                                                                   //if this is the status we are to override
                        }
                        break;
                }
            }
            if (m_Configuration.MachineStatus.StatusToOverrideAsState == MachineState.Alarm)                                                    //some machines don't differentiate if there is an error or a program end
            {                                                                                                                                   //so the program end can be set explicitely to generate an error (alarm).
                if (m_Configuration.Overrides.StatusOverrideType == StatusOverrideType.DigitalIO) //if the digital io settings state override is enabled...
                {
                    if (IsDigitalIOOverride())
                    {
                        return MachineState.Alarm;                                                                                              //if this is the status we are to override
                    }
                }
                else if (m_Configuration.Overrides.StatusOverrideType == StatusOverrideType.Variable)   //if the macro variable state override is enabled...
                {
                    if (IsMacroVariableOverride())
                    {
                        return MachineState.Alarm;                                                                                              //if this is the status we are to override
                    }
                }
            }
            // Otherwise the reported state is kept, unless it matches the override target while
            // the signal is inactive; in that case it becomes NotInUse.
            switch (m_Configuration.Overrides.StatusOverrideType)
            {
                case StatusOverrideType.DigitalIO:                                                                                              //are we overriding based on digital IO?
                    return DoDigitalIOOverride(resultState);                                                                                    //return result state of above 
                case StatusOverrideType.Variable:                                                                                               //are we overriding based on Macro Variables?
                    return DoMacroVariableOverride(resultState);                                                                                //return result state of above
                case StatusOverrideType.Disable:
                default:
                    return resultState;                                                                                                         //nothing to override, return machine state.
            }
        }

        /// <summary>
        /// digital io override check
        /// </summary>
        MachineState DoDigitalIOOverride(MachineState resultState)
        {
            // States other than the configured target pass through unchanged.
            if (resultState != m_Configuration.MachineStatus.StatusToOverrideAsState)
            {
                return resultState;
            }
            if (IsDigitalIOOverride())
            {
                return resultState;
            }
            else
            {
                return MachineState.NotInUse;
            }
        }

        /// <summary>
        /// is the digital IO set
        /// </summary>
        bool IsDigitalIOOverride()
        {
            bool inputParameter = false;
            if (m_Configuration.Overrides.DigitalIOOverrideAddressType == "Input")
            {
                inputParameter = true;
            }
            bool ioValue;
            try
            {
                // A read failure counts as the override not being set.
                ioValue = m_LorvelioConnector.GetDigitalIOBit(inputParameter,
                m_Configuration.Overrides.DigitalIOOverrideAddress,
                m_Configuration.Overrides.DigitalIOOverrideBitAsIndex);
            }
            catch (Exception)
            {
                return false;
            }
            // Only the exact strings "on High (1)" and "on Low (0)" take effect; any other value
            // means the override never triggers.
            if (ioValue == true && m_Configuration.Overrides.DigitalIOOverrideOn == "on High (1)" ||
                ioValue == false && m_Configuration.Overrides.DigitalIOOverrideOn == "on Low (0)")
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// is the macro variable set
        /// </summary>
        bool IsMacroVariableOverride()
        {
            string macroVariableValue;
            try
            {
                macroVariableValue = m_LorvelioConnector.GetGlobalVariableValue(m_Configuration.Overrides.VariableOverrideNumber);
            }
            catch (Exception)
            {
                return false;
            }
            bool isOverrideOn = true;
            // Null is treated like an empty string, so it counts as off.
            if (macroVariableValue == null)
            {
                macroVariableValue = string.Empty;
            }
            macroVariableValue = macroVariableValue.ToLower();
            macroVariableValue = macroVariableValue.Trim();
            // After lowercasing and trimming, only "0", "false" and empty count as off; every
            // other value, for example "0.0" or "no", counts as on.
            if (macroVariableValue == "0" || macroVariableValue == "false" || macroVariableValue == string.Empty)
            {
                isOverrideOn = false;
            }

            if (isOverrideOn == true && m_Configuration.Overrides.VariableOverrideOn == "on High (1)" ||
                isOverrideOn == false && m_Configuration.Overrides.VariableOverrideOn == "on Low (0)")
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// macro variable override check
        /// </summary>
        MachineState DoMacroVariableOverride(MachineState resultState)
        {
            // Mirrors DoDigitalIOOverride, with the macro variable as the signal.
            if (resultState != m_Configuration.MachineStatus.StatusToOverrideAsState)
            {
                return resultState;
            }
            if (IsMacroVariableOverride())
            {
                return resultState;
            }
            else
            {
                return MachineState.NotInUse;
            }
        }
        #endregion
    }
}
