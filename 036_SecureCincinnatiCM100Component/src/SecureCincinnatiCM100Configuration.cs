using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace SecureCincinnatiCM100Component
{
    /// <summary>
    /// Wraps one DeviceConfig so the settings screen and the terminal read and write the same stored entries.
    /// </summary>
    public class SecureCincinnatiCM100Configuration
    {
        private readonly DeviceConfig m_InternalConfig;

        public SecureCincinnatiCM100Configuration(DeviceConfig internalConfig)
        {
            m_InternalConfig = internalConfig;
            MachineStatus = new MachineStatusConfig(ref internalConfig);
            ConnectionStatus = new ConnectionStatusConfig(ref internalConfig);
            PollTimers = new PollSpeedConfig(ref internalConfig);
        }

        public ConnectionStatusConfig ConnectionStatus;
        public MachineStatusConfig MachineStatus;
        public PollSpeedConfig PollTimers;

        /// <summary>The shop-floor agent's address; it may carry its own port ("host:port").</summary>
        public string Address
        {
            get { return m_InternalConfig.GetString("Address", "127.0.0.1"); }
            set { m_InternalConfig.SetString("Address", value); }
        }

        public uint Port
        {
            get { return m_InternalConfig.GetUInt("Port", 8195, 0, 65535); }
            set { m_InternalConfig.SetUInt("Port", value); }
        }

        /// <summary>The CM100 database the agent's driver reads (sent as the DBNM protocol element).</summary>
        public string DatabasePath
        {
            get { return m_InternalConfig.GetString("DatabasePath", string.Empty); }
            set { m_InternalConfig.SetString("DatabasePath", value); }
        }
    }
}
