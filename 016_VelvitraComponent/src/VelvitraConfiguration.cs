using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace VelvitraComponent {
  /// <summary>
  /// The Velvitra device's settings: the control's IP address and the standard sections, all read and written
  /// in the one DeviceConfig.
  /// </summary>
  public class VelvitraConfiguration {
    public VelvitraConfiguration (DeviceConfig config) {
      m_InternalConfig = config;
      MachineStatus = new MachineStatusConfig (ref m_InternalConfig);
      ConnectionStatus = new ConnectionStatusConfig (ref m_InternalConfig);
      Counters = new CountersConfig (ref m_InternalConfig);
      PollTimers = new PollSpeedConfig (ref m_InternalConfig);
    }

    public string Address {
      get { return m_InternalConfig.GetString ("Address", string.Empty); }
      set { m_InternalConfig.SetString ("Address", value); }
    }

    public MachineStatusConfig MachineStatus;
    public ConnectionStatusConfig ConnectionStatus;
    public CountersConfig Counters;
    public PollSpeedConfig PollTimers;

    private DeviceConfig m_InternalConfig;
  }
}
