/*
 * Edits one device's settings in place. LoadConfiguration wraps the given DeviceConfig in a
 * VelvitraConfiguration, and Bind ties the address box to it and passes each settings section to
 * its child control. Address edits go through VelvitraConfiguration straight into that
 * DeviceConfig, so FinalConfiguration returns its argument unchanged. Child notifications are
 * forwarded as SettingsChanged, except while Bind runs. IsSettingsValid reads the loaded
 * configuration, so LoadConfiguration must be called first.
 */
using System;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace VelvitraComponent {
  /// <summary>
  /// Velvitra device settings: the control's IP address, poll speed, connection messages, machine state messages
  /// and the program name and line messages.
  /// </summary>
  public partial class VelvitraConfigControl : UserControl, IConfigControl {
    public VelvitraConfigControl () {
      InitializeComponent ();
    }

    public event EventHandler SettingsChanged;

    bool IConfigControl.LoadConfiguration (DeviceConfig machineConfig, bool enterprise) {
      if (machineConfig == null) return false;

      m_Config = new VelvitraConfiguration (machineConfig);
      Bind (ref m_Config);
      return true;
    }

    /// <summary>Valid once the control's address is set.</summary>
    bool IConfigControl.IsSettingsValid () {
      return !string.IsNullOrWhiteSpace (m_Config.Address);
    }

    DeviceConfig IConfigControl.FinalConfiguration (DeviceConfig config) {
      return config;
    }

    private void Bind (ref VelvitraConfiguration config) {
      // Notifications raised while the controls are being filled are not user edits, so they are
      // held back until Bind finishes.
      m_ChangeSettingsEventEnableFlag = false;
      // Clearing first keeps a reload from leaving a second binding to the previous configuration
      // object.
      AddressBox.DataBindings.Clear ();

      AddressBox.Text = config.Address;
      AddressBox.DataBindings.Add ("Text", config, "Address", true, DataSourceUpdateMode.OnPropertyChanged);
      VelvitraPollTimersControl.Bind (ref config.PollTimers);
      VelvitraConnectionMachineStatusControl.Bind (ref config.ConnectionStatus);
      VelvitraMachineStatusControl.Bind (ref config.MachineStatus);
      VelvitraCountersControl.Bind (ref config.Counters);

      m_ChangeSettingsEventEnableFlag = true;
    }

    private void AnyControl_SettingsChanged (object sender, EventArgs e) {
      if (SettingsChanged != null && m_ChangeSettingsEventEnableFlag)
        SettingsChanged (this, EventArgs.Empty);
    }

    private VelvitraConfiguration m_Config;
    private bool m_ChangeSettingsEventEnableFlag;
  }
}
