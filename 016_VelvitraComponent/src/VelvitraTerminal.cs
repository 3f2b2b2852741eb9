using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Terminals;

namespace VelvitraComponent {
  /// <summary>
  /// Polls one control through its VelvitraDevice. The device is connected on the first poll and again after the
  /// not-responding state; the version information is logged after each connect. A model the device refuses is
  /// reported as unavailable. An error program status becomes Alarm with the control's alarm number and text.
  /// </summary>
  public class VelvitraTerminal : PollBasedTerminal {
    protected override bool isProtocolResponding () {
      return m_StateMachine.StatusState.CurrentState != MachineState.NoResponse;
    }

    protected override bool ProtocolLoadSettings (DeviceConfig machineConfig) {
      if (machineConfig == null) return false;

      m_Config = new VelvitraConfiguration (machineConfig);
      m_Device = new VelvitraDevice (this, m_Config);
      m_StateMachine = new DeviceStateMachine ();
      m_StateMachine.InitializeStateMachine (ref m_Config.MachineStatus, ref m_Config.ConnectionStatus);
      m_StateMachine.InitializeCounters (ref m_Config.Counters);
      PollTimeoutInMilliSeconds = m_Config.PollTimers.GetPollPreferenceInMilliseconds ();
      return true;
    }

    protected override bool ProtocolConnect () {
      StartPolling ();
      return true;
    }

    protected override bool ProtocolDisconnect () {
      StopPolling ();
      if (m_Device.Connected) m_Device.Disconnect ();
      return true;
    }

    protected override void ProtocolPoll () {
      if (!m_Device.Connected || m_StateMachine.StatusState.CurrentState == MachineState.NoResponse) {
        if (!m_Device.Connect ()) {
          OnLogTrace ("Unable to connect to the control at {0}", m_Config.Address);
          ChangeState (MachineState.NoResponse, null);
          return;
        }
        foreach (string version in m_Device.GetVersionInformation ()) OnLogError (version);
      }

      if (!m_Device.GetMachineSupported ()) {
        if (m_StateMachine.StatusState.CurrentState != MachineState.Unavailable) OnLogError ("This control model is not supported");
        ChangeState (MachineState.Unavailable, null);
        return;
      }

      MachineState state = m_Device.GetMachineState ();
      IAlarm alarm = null;
      if (state == MachineState.HardwareError || state == MachineState.SoftwareError) {
        alarm = new VelvitraAlarm { m_Number = m_Device.AlarmNumber, m_Message = m_Device.AlarmMessage };
        state = MachineState.Alarm;
      }
      // No readable state (a failed query or an unknown mode text): not responding, so the next poll reconnects.
      else if (state == MachineState.OtherError) state = MachineState.NoResponse;
      ChangeState (state, alarm);
      if (state == MachineState.NoResponse) return;

      if (m_StateMachine.ProgramNameState.Enabled)
        OnMessageReceived (m_StateMachine.ProgramNameState.ChangeStateTo (m_Device.GetProgramName ()));
      if (m_StateMachine.ProgramLineNumberState.Enabled) {
        double line = m_Device.GetProgramLine ();
        if (!double.IsNaN (line)) OnMessageReceived (m_StateMachine.ProgramLineNumberState.ChangeStateTo (line.ToString ()));
      }
    }

    private void ChangeState (MachineState state, IAlarm alarm) {
      OnMessageReceived (m_StateMachine.StatusState.ChangeStateTo (state, alarm));
    }

    private VelvitraConfiguration m_Config;
    private VelvitraDevice m_Device;
    private DeviceStateMachine m_StateMachine = new DeviceStateMachine ();
  }
}
