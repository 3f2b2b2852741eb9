/*
 * Drives one machine control through an AxLSV2ctl3 ActiveX instance and turns its text replies to
 * ReceiveDNCInfo queries into machine states, a program name and line, and alarm details. Connect
 * must run first, because it creates the m_Machine that every query uses; Disconnect disposes it.
 * GetMachineState reads the program status and falls back to the operation mode only when that
 * status is unrecognised. Alarm number and text are cached in fields shared by the state poll and
 * the AlarmNumber and AlarmMessage properties.
 */
using System;
using System.Collections.Generic;
using System.IO;
using AxLSV2CTRL_3Lib;
using Predator.CNCService.Plugins.State_Machines;

namespace VelvitraComponent {
  public class VelvitraDevice {
    public VelvitraDevice(VelvitraTerminal parentTerminal, VelvitraConfiguration config) {
      m_ParentTerminal = parentTerminal;
      m_Config = config;
    }

    /// <summary>
    /// Queries the error number only when the cached one is invalid; a reply without a parsable
    /// number leaves 0 here.
    /// </summary>
    public int AlarmNumber {
      get {
        if(!m_LastAlarmNumberValid) UpdateLastAlarmInformation();
        return m_LastAlarmNumber;
      }
    }
    
    /// <summary>
    /// Refreshes the number if needed, then replaces the parsed text with the description fetched
    /// for that number. With no valid number, every alarm field is cleared and an empty string is
    /// returned.
    /// </summary>
    public string AlarmMessage {
      get {
        if(!m_LastAlarmNumberValid) UpdateLastAlarmInformation();
        UpdateLastAlarmMessage ();
        return m_LastAlarmMessage;
      }
    }

    public bool Connected { 
      get { return m_ConnectionFlag; }
    }

    public MachineState GetMachineState () {
      try {
        // Clears the cache so that alarm data from an earlier poll is never reused;
        // GetProgramStatus refills it for the idle and error states.
        ResetAlarmInformation ();
        MachineState machineState = GetProgramStatus();
        // Only an unrecognised program status, or one that failed to read, falls through to the
        // operation mode query.
        if (machineState != MachineState.UnknownMode) return machineState;
        return GetOperationMode();
      }
      catch (Exception) { return MachineState.NetworkError; }
    }

    public string GetProgramName() {
      string programName = String.Empty;
      
      try {
        m_ParentTerminal.OnLogTrace("Requesting Program Name");
        programName = m_Machine.ReceiveDNCInfo(ReceiveDNCInfoConsts.CurrentPointOfExecution, 0);
        m_ParentTerminal.OnLogTrace("Program Name pre-parse: {0}", programName);
        
        // A reply such as "PART1.H (12)" yields "PART1": the text before the parenthesis is
        // trimmed and stripped of its directory and extension. A reply without a parenthesis gives
        // an empty name.
        int index = programName.IndexOf('(');
        if (index == -1) return string.Empty;
        string result = programName.Substring(0, index).Trim();
        result = Path.GetFileNameWithoutExtension(result);
        m_ParentTerminal.OnLogTrace("Program Name post-parse: {0}", result);
        return result;
      }
      catch (Exception ex) {
        m_ParentTerminal.OnLogTrace("Exception while requestion Program Name: {0}", ex.Message);
      }

      return string.Empty;
    }
    
    public double GetProgramLine() {
      // NaN, not 0, signals that no line number could be read.
      double lineNumber = double.NaN;

      try {
        m_ParentTerminal.OnLogTrace("Requesting Program Line Number");
        string programLine = m_Machine.ReceiveDNCInfo (ReceiveDNCInfoConsts.CurrentPointOfExecution, 0);

        m_ParentTerminal.OnLogTrace("Program Line Number Pre-Parse: {0}", programLine);
        int index = programLine.IndexOf('(');
        if (index == -1) return double.NaN;
        // Takes the text between the parenthesis and the final character. For "PART1.H (12)",
        // index 8 gives Substring(9, 2) = "12", which parses to 12.
        string result = programLine.Substring(index+1, programLine.Length-index-2);

        m_ParentTerminal.OnLogTrace("Program Line Number Post-Parse: {0}", result);
        bool parsed = double.TryParse(result, out lineNumber);
        if (!parsed) return double.NaN;
      }
      catch (Exception ex) {
        m_ParentTerminal.OnLogTrace("Exception while requestion Program Line Number: {0}", ex.Message);
        return double.NaN;
      }

      return lineNumber;
    }

    public bool Connect () {
      m_ConnectionFlag = false;

      try {
        // Any existing control is torn down first; errors here are only logged, so reconnecting
        // still proceeds.
        if (m_Machine != null) {
          m_Machine.DisConnect ();
          m_Machine.Dispose ();
        }
      }
      catch (Exception ex) { m_ParentTerminal.OnLogTrace("Exception while requestion pre-Connect disconnect: {0}", ex.Message); }

      try {
        m_Machine = null;
        m_Machine = new AxLSV2ctl3 ();
        // Creates the underlying ActiveX control, which must exist before properties such as
        // IPAddress are set.
        m_Machine.CreateControl();
      }
      catch (Exception ex) {
        m_ParentTerminal.OnLogTrace("Exception while creating LSV2CTRL_3Lib.LSV2ctl3 during Connect: {0}", ex.Message);
        return false;
      }

      try {
        m_ParentTerminal.OnLogTrace("Setting IP Address: {0}", m_Config.Address);
        m_Machine.IPAddress = m_Config.Address;
        m_ParentTerminal.OnLogTrace("Attempting to connect");
        m_ConnectionFlag = m_Machine.Connect ();
      }
      catch (Exception ex) {
        m_ParentTerminal.OnLogTrace("Exception while creating processing LSV2ctl3 Connect: {0}", ex.Message);
        return false;
      }

      return m_ConnectionFlag;
    }

    public bool GetMachineSupported() {
      // Requires Connect to have created m_Machine; only an exact match of this one version string
      // is reported as unsupported.
      string version = m_Machine.VersionTNC;

      if (version == "TNC 426/430 PA") {
        m_ParentTerminal.OnLogTrace("Machine Version was reported as TNC 426/430 PA and was marked as unsupported");
        return false;
      }
      else return true;
    }

    public List<string>  GetVersionInformation() {
      // Like GetMachineSupported, this needs m_Machine from Connect and has no catch, so a failing
      // property read propagates.
      List<string> versions = new List<string>();
      versions.Add(string.Format("NC Version: {0}", m_Machine.VersionNC));
      versions.Add(string.Format("OCX Version: {0}", m_Machine.VersionOCX));
      versions.Add(string.Format("OPT Version: {0}", m_Machine.VersionOPT));
      versions.Add(string.Format("PLC Version: {0}", m_Machine.VersionPLC));
      versions.Add(string.Format("SIK Version: {0}", m_Machine.VersionSIK));
      versions.Add(string.Format("TNC Version: {0}", m_Machine.VersionTNC));
      return versions;
    }

    public bool Disconnect () {
      bool result = false;

      try { 
        result = m_Machine.DisConnect ();
        // Connected stays true when the control reports that the disconnect failed; if DisConnect
        // throws, Dispose is skipped.
        m_ConnectionFlag = !result;
        m_Machine.Dispose ();
      }
      catch (Exception ex) {
        m_ParentTerminal.OnLogTrace("Exception while attempting to disconnect {0}", ex.Message);
        return false;
      }
      
      return result;
    }

    /// <summary>
    /// Exact reply strings matched by the switch. The undefined-mode reply maps to UnknownMode, and
    /// any other text maps to OtherError.
    /// </summary>
    private static class OperationModeConsts {
      public const string Manual = "0: Manual";
      public const string MDI    = "1: MDI";
      public const string Edit   = "2: Pass References";
      public const string Handle = "3: Single Step";
      public const string Auto   = "4: Automatic";
      public const string UnknownState = "5: <Mode not defined>";
    }

    private MachineState GetOperationMode() {
      MachineState state;

      try {
        m_ParentTerminal.OnLogTrace("Requesting Operation Mode");
        string operationMode = m_Machine.ReceiveDNCInfo (ReceiveDNCInfoConsts.OperationMode, 0);

        m_ParentTerminal.OnLogTrace("Operation Mode pre-Parse: {0}", operationMode);
        switch (operationMode) {
          case OperationModeConsts.Manual:
            state = MachineState.Manual;
            break;

          case OperationModeConsts.MDI:
            state = MachineState.MDI;
            break;

          case OperationModeConsts.Edit:
            state = MachineState.Setup;
            break;

          case OperationModeConsts.Handle:
            state = MachineState.Jog;
            break;

          case OperationModeConsts.Auto:
            state = MachineState.Automatic;
            break;

          case OperationModeConsts.UnknownState:
            state = MachineState.UnknownMode;
            break;

          default:
            state = MachineState.OtherError;
            break;
        }
      }
      catch (Exception ex) { m_ParentTerminal.OnLogTrace("Exception while attempting to get operation mode {0}", ex.Message); return MachineState.OtherError; }
      
      return state;
    }

    /// <summary>
    /// Only these three statuses are recognised. Any other reply becomes UnknownMode, which sends
    /// GetMachineState on to the operation mode.
    /// </summary>
    private static class ProgramStatusConsts {
      public const string Cycling = "0: Started";
      public const string Idle    = "7: Idle";
      public const string Error   = "5: Error";
    }

    private MachineState GetProgramStatus () {
      MachineState state;

      try{
        m_ParentTerminal.OnLogTrace("Requesting Program Status");
        string programStatus = m_Machine.ReceiveDNCInfo (ReceiveDNCInfoConsts.ProgramStatus, 0);

        m_ParentTerminal.OnLogTrace("Program Status pre-parse: {0}", programStatus);
        switch (programStatus)  {
          case ProgramStatusConsts.Idle:
            // Idle and Error both load the alarm cache, so a valid alarm number 182 turns either
            // into HardwareError. AlarmNumber and AlarmMessage can then read the cache without a
            // second query.
            UpdateLastAlarmInformation(); 
            if (m_LastAlarmNumberValid && m_LastAlarmNumber == 182)
              state = MachineState.HardwareError;
            else
              state = MachineState.Idle;
            break;

          case ProgramStatusConsts.Cycling:
            state = MachineState.Cycling;
            break;
            
          case ProgramStatusConsts.Error:
            UpdateLastAlarmInformation();
            if (m_LastAlarmNumberValid && m_LastAlarmNumber == 182)
              state = MachineState.HardwareError;
            else
              state = MachineState.SoftwareError;    
            break;

          default:
            state = MachineState.UnknownMode;
            break;
        }
      }
      catch (Exception ex) { 
        m_ParentTerminal.OnLogTrace("Exception while attempting to get operation mode {0}", ex.Message); 
        // Returning UnknownMode on failure lets GetMachineState still try the operation mode.
        return MachineState.UnknownMode; 
      }
      
      return state;
    }
    
    /// <summary>
    /// Request codes passed as ReceiveDNCInfo's first argument. The second argument is 0, except
    /// for the error description, which takes the alarm number.
    /// </summary>
    private static class ReceiveDNCInfoConsts {
      public const short OperationMode           = 1;
      public const short ProgramStatus           = 2;
      public const short CurrentPointOfExecution = 4;
      public const short ErrorNumber             = 6;
      public const short ErrorDescription        = 10;
    }

    private void UpdateLastAlarmInformation () {
      string errorNumber = string.Empty;

      try {
        m_ParentTerminal.OnLogTrace("Requesting Error Number");
        errorNumber = m_Machine.ReceiveDNCInfo (ReceiveDNCInfoConsts.ErrorNumber, 0);

        m_ParentTerminal.OnLogTrace("Error Number pre-Parse: {0}", errorNumber);
        // A reply like "7: text" splits at the first colon into the message "text" and the number
        // 7. Without a colon, the cache is cleared and marked invalid.
        int index = errorNumber.IndexOf(':');
        if (index == -1) {
          m_LastAlarmNumber = 0; 
          m_LastAlarmNumberValid = false;
          m_LastAlarmMessage = "";
          return;
        }

        m_LastAlarmMessage = errorNumber.Substring(index+1, errorNumber.Length-index-1).Trim();
        string numberString = errorNumber.Substring(0, index);
        // If the number fails to parse, the message text is kept but the number is zeroed and
        // marked invalid.
        bool parsed = Int32.TryParse(numberString, out m_LastAlarmNumber);
        if (parsed) {
          m_LastAlarmNumberValid = true;
          return;
        }
        
        m_LastAlarmNumber = 0; 
        m_LastAlarmNumberValid = false;
        return;
      }
      catch (Exception ex) {
        // On an exception, the cached values from before the call stay as they were.
        m_ParentTerminal.OnLogTrace("Exception while attempting to UpdateLastAlarmInformation {0}", ex.Message);
      }
    }

    private void UpdateLastAlarmMessage() {
      try {
        // Without a valid number there is no description to ask for, so the whole cache is
        // cleared.
        if (!m_LastAlarmNumberValid) {
          ResetAlarmInformation();
          return;
        }

        m_ParentTerminal.OnLogTrace("Requesting Last Alarm Message / Description");
        // Overwrites the text parsed in UpdateLastAlarmInformation with the description the
        // control returns for this number.
        m_LastAlarmMessage = m_Machine.ReceiveDNCInfo(ReceiveDNCInfoConsts.ErrorDescription, m_LastAlarmNumber);
        m_ParentTerminal.OnLogTrace("Alarm Message / Description: {0}", m_LastAlarmMessage);
      }
      catch (Exception ex) {
        m_ParentTerminal.OnLogTrace("Exception while requesting updated alarm information: {0}", ex.Message);
      }
    }

    private void ResetAlarmInformation() {
      m_LastAlarmMessage = string.Empty;
      m_LastAlarmNumber = 0;
      m_LastAlarmNumberValid = false;
    }
    
    private VelvitraConfiguration m_Config;
    private bool                    m_ConnectionFlag     = false;
    /// <summary>
    /// Cache flag read by AlarmNumber and AlarmMessage; only a successfully parsed error number
    /// sets it.
    /// </summary>
    private bool                    m_LastAlarmNumberValid = false;
    private int                     m_LastAlarmNumber = 0;
    private string                  m_LastAlarmMessage = string.Empty;
    private AxLSV2ctl3              m_Machine = null;
    private VelvitraTerminal      m_ParentTerminal = null;
    private object                  m_ConnectionName = "Predator Connection";
  }
}
