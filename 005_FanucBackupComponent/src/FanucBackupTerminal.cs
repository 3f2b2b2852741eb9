/*
 * Polls a Fanuc CNC over the FOCAS library and, when a macro-variable trigger fires, copies
 * configured ranges of macro variables into a selectable output backend. ProtocolLoadSettings must
 * run first: it builds the configuration, the variable ranges, the trigger, the status state
 * machine and the output object, in that order. Each ProtocolPoll opens a fresh handle through
 * TryThreeConnection, records Running or NoResponse in the state machine, selects the path, checks
 * the trigger, runs ProcessBackup if it fired, and then frees the handle. Every library call
 * shares m_FanucHandle, where zero means no handle is open.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.IO;
using System.Threading;
using System.Runtime.InteropServices;
using System.Security.Permissions;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.Policies;
using FanucBackupComponent;
using FanucBackupComponent.Configuration;
using FanucBackupComponent.TriggerStyle;
using FanucBackupComponent.OutputStyles;
using FanucDLLWrap;
using FanucDLLWrap.WrappedStructures;
using FWLIB32 = FanucDLLWrap.FanucFocasDLLWrap;

namespace FanucBackupComponent
{
    /// <summary>
    /// The terminal holds no connection between polls: a handle is allocated at the start of each
    /// poll and freed at its end, so every poll starts from a new connection.
    /// </summary>
    [FileIOPermission(SecurityAction.Demand)]
    public class FanucBackupTerminal : PollBasedTerminal
    {
        /// <summary>
        /// Built in ProtocolLoadSettings and null until then; ProtocolConnect and
        /// TryThreeConnection read Address from it, so settings must be loaded before connecting or
        /// polling.
        /// </summary>
        private FanucBackupMachineConfig m_Configuration;
        /// <summary>
        /// Zero means no open handle; DoDisconnect always sets it back to zero, and
        /// TryThreeConnection writes the new handle straight into this field.
        /// </summary>
        private ushort m_FanucHandle = 0;
        /// <summary>
        /// Chosen by LoadOutputSystem from the configured OutputStyle string; ProcessBackup writes
        /// to it.
        /// </summary>
        private IBackup m_OutputStyle;
        /// <summary>
        /// Created in LoadTrigger; CheckTrigger asks it whether a backup is due, and ProcessBackup
        /// resets it.
        /// </summary>
        private ITriggerStyle m_TriggerStyle;
        /// <summary>
        /// Inclusive start/end pairs, kept in the order of the enabled slots 1 to 10; ProcessBackup
        /// reads them in that order.
        /// </summary>
        private List<VariableBackupRange> m_Ranges;
        /// <summary>
        /// LoadMachineStatusMachine replaces its StatusState on every settings load, so loading
        /// settings discards the previous status.
        /// </summary>
        private DeviceStateMachine m_StateMachine = new DeviceStateMachine();

        /// <summary>
        /// Variable numbers whose values replace macros in the output naming; ProcessBackup
        /// refreshes this list from the output style on every backup.
        /// </summary>
        private List<int> m_MacroNamingVariables = new List<int>();

        /// <summary>
        /// While PastCount is false, ProcessPath uses the configured path; once it is true, path 1
        /// is used and results are no longer checked.
        /// </summary>
        private DoOnlyCount m_PathChangedPolicy = new DoOnlyCount(1);
        /// <summary>
        /// A single policy covers logging for every kind of connection failure; a successful
        /// connection resets it with a count of 1.
        /// </summary>
        private DoOnlyCount m_SocketFailPerPollLogPolicy = new DoOnlyCount(1);

        /// <summary>
        /// Gates the error logging when ResetTrigger throws.
        /// </summary>
        private DoOnlyCount m_FailResetTriggerPolicy = new DoOnlyCount(1);

        /// <summary>
        /// Reports false only while the current status state is NoResponse; any other state,
        /// including one set before the first poll, counts as responding.
        /// </summary>
        protected override bool isProtocolResponding()
        {
            if (m_StateMachine.StatusState.CurrentState == MachineState.NoResponse)
            {
                return false;
            }
            else
            {
                return true;
            }
        }

        protected override void ProtocolPoll()
        {
            string str = string.Empty;
            // On success the open handle is left in m_FanucHandle for ProcessPath and the trigger
            // and backup reads.
            bool hasConnection = TryThreeConnection();
            if (!hasConnection)
            {
                // ChangeStateTo returns the response text for the change, which is forwarded as a
                // message; when NoResponse is disabled in the connection settings, the configured
                // responses are empty strings.
                str = m_StateMachine.StatusState.ChangeStateTo(Predator.CNCService.Plugins.State_Machines.MachineState.NoResponse, null);
                OnMessageReceived(str);
                // The handle is freed even when the connection failed, so m_FanucHandle ends at
                // zero before the next poll.
                DoDisconnect();
                return;
            }
            else
            {
                str = m_StateMachine.StatusState.ChangeStateTo(Predator.CNCService.Plugins.State_Machines.MachineState.Running, null);
                OnMessageReceived(str);
            }

            // The path is selected on the new handle before any macro variable is read, so the
            // trigger and backup reads follow that selection.
            ProcessPath();

            if (CheckTrigger())
            {
                ProcessBackup();
            }
            // Freeing the handle at the end of every poll is why TryThreeConnection must reconnect
            // each time.
            DoDisconnect();
        }

        protected override bool ProtocolDisconnect()
        {
            // Zero means no handle is open, so there is nothing to free.
            if (m_FanucHandle == 0)
            {
                return true;
            }
            
            DoDisconnect();

            return true;
        }

        protected override bool ProtocolConnect()
        {
            // Because each poll frees its handle, the handle is normally zero here, and this
            // branch starts polling after checking the address.
            if (m_FanucHandle == 0)
            {
                // A null address refuses the connection; an empty address passes this check and
                // fails later, when TryThreeConnection cannot build a URI.
                if (m_Configuration.Address == null)
                {
                    return false;
                }
                StartPolling();
            }
            
            return true;
        }

        protected override bool ProtocolLoadSettings(DeviceConfig machineConfig)
        {
            // On null input the method returns false and keeps all previously loaded settings.
            if (machineConfig == null) 
            {
                OnLogError("Error Trying to load settings. Settings where null.");
                return false;
            }

            // m_Configuration must be assigned first, because LoadTrigger's reset delegate and
            // LoadOutputSystem read its sub-configurations through the field.
            m_Configuration = new FanucBackupMachineConfig(machineConfig);
            // The poll interval comes from the PollTimer settings; the same PollTimer also
            // supplies the connection timeout in TryThreeConnection.
            PollTimeoutInMilliSeconds = m_Configuration.PollTimer.GetPollPreferenceInMilliseconds();

            LoadVariableRanges(ref m_Configuration.VariableBackup);
            LoadTrigger(ref m_Configuration.BackupStyle);
            LoadMachineStatusMachine(ref m_Configuration.MachineStatus, ref m_Configuration.ConnectionStatus);

            LoadOutputSystem(ref m_Configuration.BackupStyle);

            return true;
        }

        private void LoadTrigger(ref BackupStyleConfig backupConfig)
        {
            // The trigger is read from macro variable BackupVariableNumber and compared with
            // BackupVariableTriggerValue.
            VariableTrigger trigger = new VariableTrigger()
            {
                VariableNumber = backupConfig.BackupVariableNumber,
                TriggerValue = backupConfig.BackupVariableTriggerValue
            };
            // Trigger reads use the same reader as the backup, so a failed read gives null or an
            // empty string rather than a value.
            trigger.SetVariableRequestMethod(GetGlobalVariableValueAsString);
            // Failures inside this delegate are logged here and not thrown to whoever runs it.
            trigger.SetVariableResetMethod(delegate()
                {
                    try
                    {
                        // The variable number is cast to short, so numbers above 32767 wrap; for
                        // example 40000 becomes -25536. The write uses the constant arguments
                        // shown.
                        var result = FWLIB32.cnc_wrmacro(m_FanucHandle, (short)m_Configuration.BackupStyle.BackupVariableNumber, 10, 0, -1);
                        OnLogTrace("cnc_wrmacro(handle={0}, backupVariableNumber={1}, 10, 0, -1) = {2}\r\n", m_FanucHandle, (short)m_Configuration.BackupStyle.BackupVariableNumber, result);
                    }
                    catch (Exception ex)
                    {
                        OnLogError("Failed to reset macro variable {0}; {1}", m_Configuration.BackupStyle.BackupVariableNumber, ex.Message);
                    }
                });
            m_TriggerStyle = trigger;
        }

        private void LoadVariableRanges(ref VariableBackupConfig variableBackupConfig)
        {
            // Every load builds a new list, so ranges from earlier settings are dropped.
            m_Ranges = new List<VariableBackupRange>();
            if (variableBackupConfig.EnableVariableRange1)
            {
                m_Ranges.Add(new VariableBackupRange(variableBackupConfig.VariableStart1, variableBackupConfig.VariableEnd1));
            }
            if (variableBackupConfig.EnableVariableRange2)
            {
                m_Ranges.Add(new VariableBackupRange(variableBackupConfig.VariableStart2, variableBackupConfig.VariableEnd2));
            }
            if (variableBackupConfig.EnableVariableRange3)
            {
                m_Ranges.Add(new VariableBackupRange(variableBackupConfig.VariableStart3, variableBackupConfig.VariableEnd3));
            }
            if (variableBackupConfig.EnableVariableRange4)
            {
                m_Ranges.Add(new VariableBackupRange(variableBackupConfig.VariableStart4, variableBackupConfig.VariableEnd4));
            }
            if (variableBackupConfig.EnableVariableRange5)
            {
                m_Ranges.Add(new VariableBackupRange(variableBackupConfig.VariableStart5, variableBackupConfig.VariableEnd5));
            }
            if (variableBackupConfig.EnableVariableRange6)
            {
                m_Ranges.Add(new VariableBackupRange(variableBackupConfig.VariableStart6, variableBackupConfig.VariableEnd6));
            }
            if (variableBackupConfig.EnableVariableRange7)
            {
                m_Ranges.Add(new VariableBackupRange(variableBackupConfig.VariableStart7, variableBackupConfig.VariableEnd7));
            }
            if (variableBackupConfig.EnableVariableRange8)
            {
                m_Ranges.Add(new VariableBackupRange(variableBackupConfig.VariableStart8, variableBackupConfig.VariableEnd8));
            }
            if (variableBackupConfig.EnableVariableRange9)
            {
                m_Ranges.Add(new VariableBackupRange(variableBackupConfig.VariableStart9, variableBackupConfig.VariableEnd9));
            }
            if (variableBackupConfig.EnableVariableRange10)
            {
                m_Ranges.Add(new VariableBackupRange(variableBackupConfig.VariableStart10, variableBackupConfig.VariableEnd10));
            }

            // An empty list is only logged; loading still succeeds, and a triggered backup then
            // sends an empty variable list and still resets the trigger.
            if (m_Ranges.Count == 0)
            {
                OnLogError("No variable ranges enabled for backup.");
                OnLogTrace("No variable ranges enabled for backup.");
            }
        }

        private void LoadOutputSystem(ref BackupStyleConfig backupConfig)
        {
            // Matching is exact and case-sensitive, so "CSV", a null string and any unrecognised
            // string all select CSVBackup.
            switch (backupConfig.OutputStyle)
            {
                case "CSV":
                default:
                    // Each backend receives its own section of m_Configuration by ref.
                    m_OutputStyle = new CSVBackup(ref m_Configuration.CSVBackup);
                    break;
                case "CSV Append":
                    m_OutputStyle = new CSVAppendBackup(ref m_Configuration.CSVBackup);
                    break;
                case "Access":
                    m_OutputStyle = new AccessBackup(ref m_Configuration.AccessBackup);
                    break;
                case "SQL Server":
                    m_OutputStyle = new SQLServerBackup(ref m_Configuration.SQLServerBackup);
                    break;
                case "Oracle":
                    m_OutputStyle = new OracleBackup(ref m_Configuration.OracleBackup);
                    break;
            }
            
            // Events from the new backend are routed into this terminal's message, error and trace
            // channels; a backend replaced by a later load is no longer referenced through
            // m_OutputStyle.
            m_OutputStyle.MessageReceived += (reportee, message) => { this.OnMessageReceived(message.Message); };
            m_OutputStyle.LogError += (reportee, message) => { this.OnLogError(message.Message); };
            m_OutputStyle.LogTraceError += (reportee, message) => { this.OnLogTrace(message.Message); };
        }

        /// <summary>
        /// Reads each requested variable once; a number listed twice makes Dictionary.Add throw.
        /// This call runs before ProcessBackup's try blocks, so that exception leaves ProcessBackup
        /// uncaught.
        /// </summary>
        private Dictionary<int, string> GetMacroNameValues(List<int> requests)
        {
            Dictionary<int, string> result = new Dictionary<int, string>();
            foreach (int request in requests)
            {
                // Values may be null or empty when a read fails; they are stored as returned.
                result.Add(request, GetGlobalVariableValueAsString((uint)request));
            }
            return result;
        }

        private void ProcessBackup()
        {
            // The naming list is asked for again on every backup, so a backend can change it
            // between runs.
            m_MacroNamingVariables = m_OutputStyle.GetMacroReplaceList();
            Dictionary<int, string> macroNames = GetMacroNameValues(m_MacroNamingVariables);

            List<Tuple<int, string>> vars = new List<Tuple<int, string>>();
            try
            {
                // The backend is cleared before new values are gathered, so a backup never carries
                // variables from a previous run.
                m_OutputStyle.ClearVariables();

                foreach (VariableBackupRange range in m_Ranges)
                {
                    // Both ends are inclusive; a range of 100 to 102 reads 100, 101 and 102,
                    // giving three pairs, and a range whose start is above its end reads nothing.
                    for (uint var = range.StartValue; var <= range.EndValue; var++)
                    {
                        this.OnLogTrace("Requesting backup variable: {0}", var);
                        string value = GetGlobalVariableValueAsString(var);
                        this.OnLogTrace("backup variable pair: ({0}, {1})", var, value);

                        Tuple<int, string> variable = new Tuple<int, string>((int)var, value.ToString());
                        vars.Add(variable);
                    }
                }
            }
            catch (Exception ex)
            {
                this.OnLogError("An error occurred while attempting to backup variables: {0}", ex.Message);
                this.OnLogTrace("An error occurred while attempting to backup variables: {0}, {1}", ex.Message, ex.StackTrace);
                // Returning here skips both the output and the trigger reset, so the trigger stays
                // set and a later poll that still sees it set tries the whole backup again.
                return;
            }

            // Output failures are logged, and execution continues to reset the trigger. A failed
            // write therefore loses that backup instead of retrying it.
            try
            {
                // The variables are added first, then the macro name values, and SendOutput comes
                // last, so the output is built from both before it is sent.
                m_OutputStyle.AddVariableRange(vars);
                m_OutputStyle.SetMacroReplace(macroNames);
                m_OutputStyle.SendOutput();
            }
            catch (Exception ex)
            {
                this.OnLogError("An error occurred while attempting to send the backup output: {0}", ex.Message);
                this.OnLogTrace("An error occurred while attempting to send the backup output: {0}, {1}", ex.Message, ex.StackTrace);
            }

            try
            {
                // The trigger is reset only after every variable was read, whether or not the
                // output succeeded.
                m_TriggerStyle.ResetTrigger();
            }
            catch (Exception ex)
            {
                // Reset failures are logged through the policy instead of stopping the poll, which
                // then frees the handle.
                m_FailResetTriggerPolicy.Apply(delegate
                {
                    OnLogError("Error while trying to reset trigger. Message was \"{0}\"", ex.Message);
                    OnLogTrace("Error while trying to reset trigger: {0}, {1}", ex.Message, ex.StackTrace);
                });
            }
        }

        private bool CheckTrigger()
        {
            try
            {
                OnLogTrace("Checking for backup trigger");
                // Any exception counts as not triggered, so that poll skips the backup and only
                // frees the handle.
                return m_TriggerStyle.IsTriggered();
            }
            catch (Exception ex)
            {
                OnLogError("An error occurred while attempting to check for backup trigger: {0}", ex.Message);
                OnLogTrace("An error occurred while attempting to check for backup trigger: {0}, {1}", ex.Message, ex.StackTrace);
                return false;
            }
        }

        private void DoDisconnect()
        {
            short result = 0;
            try
            {
                // This is also called with a zero handle after a failed connection; the return
                // code is checked below.
                result = FWLIB32.cnc_freelibhndl(m_FanucHandle);
                OnLogTrace(string.Format("cnc_freelibhndl(handle={0}) = {1}", this.m_FanucHandle, result));
            }
            catch (Exception ex)
            {
                OnLogError("Error when trying to disconnect. Message: {0}\r\nStack Trace: {1}", ex.Message, ex.StackTrace);
                // The handle is zeroed even when freeing throws, so no later call reuses it.
                m_FanucHandle = 0;
                return;
            }
            m_FanucHandle = 0;
            // Codes 0 and -8 are not reported; any other code is logged with the disconnect
            // failure message.
            if (result != 0 && result != -8)
            {
                OnLogError(Resources.DisconnectFailureErrorMessage, result);
                return;
            }
        }

        private string GetGlobalVariableValueAsString(uint variableNumber)
        {
            // Variable numbers are narrowed to short, so 40000 is read as -25536, and datano
            // carries the same narrowed number.
            short variable = (short)variableNumber;
            string variableValue = string.Empty;

            short result = 0;

            ODBM odbm = new ODBM();
            try
            {
                odbm.datano = variable;

                // The macro type is set before every read on the current handle; its return code
                // is not checked.
                FWLIB32.cnc_setmactype(m_FanucHandle, 0);
                // The structure size, measured by Marshal.SizeOf, is passed as the length of the
                // buffer to fill.
                result = FWLIB32.cnc_rdmacro(m_FanucHandle, variable, (short)Marshal.SizeOf(odbm), ref odbm);
                OnLogTrace("dec_val={0}, mcr_val={1}, datano={2}, dummy={3}", odbm.dec_val, odbm.mcr_val, odbm.datano, odbm.dummy);
                // The value is formatted before the result is checked; the switch below discards
                // it on any failure code.
                variableValue = odbm.ToFixedLengthString(4,8);
                OnLogTrace("cnc_rdmacro(handle={0}, variable={1}, sizeOfODBM={2}, ref odbm)={3}, odbm={4}", this.m_FanucHandle, variable, (short)Marshal.SizeOf(odbm), result, variableValue);
            }
            catch (Exception ex)
            {
                OnLogError("Exception occured while requesting macro variable. Message: {0}\r\nStackTrace: {1}", ex.Message, ex.StackTrace);
                // An exception gives an empty string, not null, so ProcessBackup stores an empty
                // value for that variable and goes on, unlike the null returned for failure codes.
                return string.Empty;
            }

            // A result of 1 is handled before the HandleResult switch and returns null, as the
            // failure codes below do. ProcessBackup calls value.ToString() on this, so a null here
            // throws and is caught by its outer handler, which abandons the whole backup.
            if (result == 1)
            {
                OnLogError("Macro Variable Option is not available on this machine. Disabling all macro requests.");
                return null;
            }
            // Socket and other failure codes log and return null, so the zero-initialised
            // structure of a failed read is never passed on as a reading.
            switch ((HandleResult)result)
            {
                    //these are valid handle results
                case HandleResult.HandleSuccess:
                    // Only a success code returns the formatted value.
                    break;
                case HandleResult.SocketCommunicationError:
                    OnLogError("Attempting to retrieve global variable ({0}) value, error result code ({1}). Socket communication error.", variable, result);
                    return null;
                default:
                    OnLogError(Predator.CNCService.Plugins.Resources.GlobalVariableRequestErrorMessage, variable, result);
                    return null;
            }
            return variableValue;
        }

        /// <summary>
        /// Ethernet handle allocation. Only address.Authority is passed as the host, so a port
        /// written in the configured address stays inside that string next to the separate port
        /// argument.
        /// </summary>
        private HandleResult GetHandle(Uri address, ushort port, int timeout, out ushort handle)
        {
            handle = 0;
            short output = 0;

            // A URI whose original string is not well formed is rejected before the library is
            // called, with handle left at zero.
            if (!address.IsWellFormedOriginalString())
            {
                return HandleResult.MalformedAddress;
            }
            try
            {
                output = FWLIB32.cnc_allclibhndl3(address.Authority, port, timeout, ref handle);
                OnLogTrace("cnc_allclibhndl3(address={0}, port={1}, timeout={2}, ref handle) = {3}, handle = {4}\r\n", address.Authority, port, timeout, output, handle);
            }
            catch (Exception ex)
            {
                // Exceptions from the library call map to NullHandle, which TryThreeConnection
                // logs and retries.
                OnLogError(Resources.HandleBindErrorMessage, ex.Message);
                return HandleResult.NullHandle;
            }
            // Known codes map one to one; any other code becomes NullHandle when no handle was
            // written and HandleCommunicationFailure when one was.
            switch (output)
            {
                case (short)HandleResult.NoDLLForCNCSeries:
                    return HandleResult.NoDLLForCNCSeries;
                case (short)HandleResult.SocketCommunicationError:
                    return HandleResult.SocketCommunicationError;
                case (short)HandleResult.BoardProtocolError:
                    return HandleResult.BoardProtocolError;
                case (short)HandleResult.UnknownError:
                    return HandleResult.UnknownError;
                case (short)HandleResult.HandleSuccess:
                    return HandleResult.HandleSuccess;
                default:
                    if (handle == 0)
                    {
                        return HandleResult.NullHandle;
                    }
                    else
                    {
                        return HandleResult.HandleCommunicationFailure;
                    }
            }
        }

        /// <summary>
        /// Node-number handle allocation: sets the default node first and allocates a handle only
        /// when that step returns neither of the two failure codes checked below.
        /// </summary>
        private HandleResult GetHandle(uint nodeNumber, out ushort handle)
        {
            handle = 0;
            short output = 0;
            try
            {
                output = FWLIB32.cnc_setdefnode((int)nodeNumber);
                OnLogTrace("cnc_setdefnode(nodeNumer={0}) = {1}\r\n", (int)nodeNumber, output);
                switch (output)
                {
                    case (short)HandleResult.ResouceAllocationFailure:
                        return HandleResult.ResouceAllocationFailure;
                    case (short)HandleResult.BindFailure:
                        return HandleResult.BindFailure;
                    default:
                        // The allocation result replaces the node result in output, so the final
                        // switch maps only this call's code.
                        output = FWLIB32.cnc_allclibhndl(ref handle);
                        OnLogTrace("cnc_allclibhndl(ref handle) = {0}\r\n", output);
                        break;
                }
            }
            catch (Exception ex)
            {
                OnLogError(Resources.HandleBindErrorMessage, ex.Message);
                return HandleResult.NullHandle;
            }
            // Same mapping as the Ethernet overload: known codes pass through, and any other code
            // splits on whether a handle was written.
            switch (output)
            {
                case (short)HandleResult.NoDLLForCNCSeries:
                    return HandleResult.NoDLLForCNCSeries;
                case (short)HandleResult.SocketCommunicationError:
                    return HandleResult.SocketCommunicationError;
                case (short)HandleResult.BoardProtocolError:
                    return HandleResult.BoardProtocolError;
                case (short)HandleResult.UnknownError:
                    return HandleResult.UnknownError;
                case (short)HandleResult.HandleSuccess:
                    return HandleResult.HandleSuccess;
                default:
                    if (handle == 0)
                    {
                        return HandleResult.NullHandle;
                    }
                    else
                    {
                        return HandleResult.HandleCommunicationFailure;
                    }
            }
        }

        /// <summary>
        /// Makes up to three attempts to open a handle. Returns true on success and false on an
        /// address error, on codes that end the attempts, or after three failed attempts;
        /// m_FanucHandle is zero after any failure.
        /// </summary>
        private bool TryThreeConnection()
        {
            int numSocketFails;
            int handleResult;
            try
            {
                this.m_FanucHandle = 0;
                numSocketFails = 0;
                // The initial failure value is overwritten by the first attempt's result.
                handleResult = (short)HandleResult.HandleCommunicationFailure;
                for (int tries = 0; tries < 3; tries++)
                {
                    //http:// or https:// prefix is required for creation of the Uri object, so automatically add http:// or https://
                    string computedAddress = m_Configuration.Address;
                    if (!computedAddress.StartsWith("http://") && !computedAddress.StartsWith("https://"))
                    {
                        computedAddress = "http://" + computedAddress;
                    }
                    Uri address;
                    // An unparsable address returns at once, because retrying with the same string
                    // cannot succeed.
                    if (!Uri.TryCreate(computedAddress, UriKind.Absolute, out address))
                    {
                        this.m_FanucHandle = 0;
                        OnLogTrace("Failed to create a valid URI address from {0}", computedAddress);
                        return false;
                    }
                    OnLogTrace("Trying to get Fanuc Handle - Ethernet");
                    // The configured port is narrowed to ushort and the timeout to int; the handle
                    // goes straight into m_FanucHandle.
                    handleResult = (short)this.GetHandle(address, (ushort)this.m_Configuration.Port, (int)this.m_Configuration.PollTimer.Timeout, out this.m_FanucHandle);
                    
                    //get the result of the handle acquisition and do error handling
                    switch (handleResult)
                    {
                        // break only leaves the switch, so this code and NullHandle move on to the
                        // next attempt.
                        case (short)HandleResult.UnknownError:
                            this.m_SocketFailPerPollLogPolicy.Apply(delegate
                            {
                                this.OnLogError("API error. Failed allocation of fanuc machine handle. Error Code -8");
                                this.OnLogTrace("Failed allocation of fanuc machine handle. Error Code -8");
                                this.m_FanucHandle = 0;
                            });
                            break;
                        case (short)HandleResult.NullHandle:
                            this.m_SocketFailPerPollLogPolicy.Apply(delegate
                            {
                                this.OnLogError("API error. Fanuc Library returned null handle. Error Code -255");
                                this.OnLogTrace("Fanuc Library returned null handle. Error Code -255");
                                this.m_FanucHandle = 0;
                            });
                            break;
                        case (short)HandleResult.SocketCommunicationError:
                            // The first socket failure in a poll is logged only if the previous
                            // status was not NoResponse, so repeated failures while the machine is
                            // unreachable are not logged again.
                            if (numSocketFails == 0 && m_StateMachine.StatusState.PreviousState != MachineState.NoResponse)
                            {
                                this.m_SocketFailPerPollLogPolicy.Apply(delegate
                                {
                                    this.OnLogError("API Error. Socket communication error. Per Poll initial reconnect.");
                                    this.OnLogTrace("API Error. Socket communication error. Error Code: -16");
                                    this.m_FanucHandle = 0;
                                });
                            }
                            numSocketFails++;
                            // The third socket failure ends the attempts, for example three socket
                            // errors in a row, or a socket error on each of the three tries.
                            if (numSocketFails == 3)
                            {
                                this.m_FanucHandle = 0;
                                this.OnLogTrace("Socket communication error. Three Strike failure");
                                return false;
                            }
                            break;
                        // This code and the two after it end the attempts at once, because another
                        // try within the same poll is not expected to succeed.
                        case (short)HandleResult.NoDLLForCNCSeries:
                            this.m_SocketFailPerPollLogPolicy.Apply(delegate
                            {
                                this.OnLogError("API error. No dll file for this CNC Series. Error Code -15");
                                this.OnLogTrace("API error. No dll file for this CNC Series. Error Code -15");
                                this.m_FanucHandle = 0;
                            });
                            return false;
                        case (short)HandleResult.HandleCommunicationFailure:
                            this.m_SocketFailPerPollLogPolicy.Apply(delegate
                            {
                                this.OnLogError("API error. Unknown Error code. Error Code -253");
                                this.OnLogTrace("API error. Unknown Error code. Error Code -253");
                                this.m_FanucHandle = 0;
                            });

                            return false;
                        case (short)HandleResult.BoardProtocolError:
                            this.m_SocketFailPerPollLogPolicy.Apply(delegate
                            {
                                this.OnLogError("API error. BoardProtocolError. Error Code -17");
                                this.OnLogTrace("API error. BoardProtocolError. Error Code -17");
                                this.m_FanucHandle = 0;
                            });

                            return false;
                        // This code and ResouceAllocationFailure belong to node-number allocation;
                        // they are logged and then retried.
                        case (short)HandleResult.BindFailure:
                            this.m_SocketFailPerPollLogPolicy.Apply(delegate
                            {
                                this.OnLogError("API error. Failed to set HSSB node number, node number incorrect. Error Code 3");
                                this.OnLogTrace("Failed to set HSSB node number, node number incorrect. Error Code 3");
                                this.m_FanucHandle = 0;
                            });
                            continue;
                        case (short)HandleResult.ResouceAllocationFailure:
                            this.m_SocketFailPerPollLogPolicy.Apply(delegate
                            {
                                this.OnLogError("API error. Failed allocation of fanuc HSSB machine handle, No hssb device driver. Error Code -3");
                                this.OnLogTrace("Failed allocation of fanuc HSSB machine handle. Error Code -3");
                                this.m_FanucHandle = 0;
                            });
                            continue;
                        case (short)HandleResult.HandleSuccess:
                            // Success resets the log policy with a count of 1 before returning.
                            m_SocketFailPerPollLogPolicy.Reset(1);
                            OnLogTrace("Succeeded connecting to Fanuc machine");
                            return true;
                        // Unlisted codes are traced and retried without an error log.
                        default:
                            OnLogTrace("API error. Error Code {0}", handleResult);
                            continue;
                    }
                }
            }
            catch (Exception ex)
            {
                OnLogError("API error. Failed to connect. Exception: " + ex.Message);
                OnLogTrace("API error. Failed to connect. Exception: " + ex.Message);
                this.m_FanucHandle = 0;
                return false;
            }

            // This point is reached when all three tries end in a retryable code: no handle.
            OnLogTrace("Failed trying to get Fanuc Handle");
            return false;

        }

        private void LoadMachineStatusMachine(ref MachineStatusConfig config, ref ConnectionStatusConfig connectConfig)
        {
            // A new status machine replaces any earlier one, so the status history restarts on
            // every settings load.
            m_StateMachine.StatusState = new StatusStateMachine();
            // The NoResponse start and end responses are the configured strings when
            // EnableNoResponse is set; otherwise they are empty strings.
            m_StateMachine.StatusState.StateStartResponses[Predator.CNCService.Plugins.State_Machines.MachineState.NoResponse] = connectConfig.EnableNoResponse ? connectConfig.StartNoResponse : string.Empty;
            m_StateMachine.StatusState.StateEndResponses[Predator.CNCService.Plugins.State_Machines.MachineState.NoResponse] = connectConfig.EnableNoResponse ? connectConfig.EndNoResponse : string.Empty;
        }

        private void ProcessPath()
        {
            // The initial value counts as success, so an early return or a skipped check leaves
            // nothing to report.
            short result = (short)PathChangeStatus.PathSetSuccessfully;
            // With no handle there is nothing to select the path on.
            if (m_FanucHandle == 0)
            {
                return;
            }
            try
            {
                OnLogTrace("Trying to set path/head/side to: {0}", m_Configuration.SpindleHeadSide);
                // Until the path policy has passed its count the configured SpindleHeadSide is
                // used; after that, path 1 is selected on every poll.
                if (!m_PathChangedPolicy.PastCount)
                {
                    result = FWLIB32.SetPath(this.m_FanucHandle, m_Configuration.SpindleHeadSide);
                    OnLogTrace("SetPath(handle={0}, spindleHeadSide={1}) = {2}\r\n", this.m_FanucHandle, m_Configuration.SpindleHeadSide, result);
                }
                else
                {
                    result = FWLIB32.SetPath(this.m_FanucHandle, 1);
                    OnLogTrace("SetPath(handle={0}, spindleHeadSide={1}) = {2}\r\n", this.m_FanucHandle, 1, result);
                }

                // Results are examined only while the configured path is still in use; once the
                // policy has passed its count, results from path 1 are not checked.
                if (!m_PathChangedPolicy.PastCount)
                {
                    OnLogTrace("Path Set result: {0}", result);
                    if (result == (short)PathChangeStatus.PathSetUnssucessfully)
                    {
                        // A failed selection is reported through the path policy, and the message
                        // says that path 1 is used for later requests.
                        m_PathChangedPolicy.Apply(delegate
                        {
                            OnLogError("Exception while trying to set path to {0}, setting path to {1} for all subsequent requests.", m_Configuration.SpindleHeadSide, 1);
                            OnLogTrace("Exception while trying to set path to {0}, setting path to {1} for all subsequent requests.", m_Configuration.SpindleHeadSide, 1);
                        });
                    }
                    if (result == (short)PathChangeStatus.NoPathWithNumExist)
                    {
                        // A path number that does not exist is handled the same way, with its own
                        // message.
                        m_PathChangedPolicy.Apply(delegate
                        {
                            OnLogError("error while trying to set path to {0}, no such path, setting path to {1} for all subsequent requests.", m_Configuration.SpindleHeadSide, 1);
                            OnLogTrace("error while trying to set path to {0}, no such path, setting path to {1} for all subsequent requests.", m_Configuration.SpindleHeadSide, 1);
                        });
                    }
                    switch (result)
                    {
                        default :
                            break;
                        // A communication error does not go through the path policy, so the
                        // configured path is tried again on the next poll.
                        case (short)PathChangeStatus.CommError:
                            OnLogTrace("API Error, error code -16. Failure to set Path, retrying on next reconnect");
                            // The handle is freed and zeroed here, so the DoDisconnect that follows
                            // in ProtocolPoll finds handle 0, and the trigger check proceeds
                            // without a handle.
                            DoDisconnect(); //forced disconnect
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                // Exceptions are logged and ProcessPath returns normally, so the poll goes on to
                // the trigger check.
                OnLogError("Exception while trying to set the path: {0}", ex.Message);
                OnLogTrace("Exception while trying to set the path to {0}: {1}", m_Configuration.SpindleHeadSide, ex.Message);
            }
        }
    }
}
