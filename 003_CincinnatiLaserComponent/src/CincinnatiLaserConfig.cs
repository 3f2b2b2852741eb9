/*
 * Wraps a plugin DeviceConfig and exposes typed settings sections (poll timing, counters, machine
 * status, connection status) plus a log location. Every section is built over the same wrapped
 * config, so they all read and write one store.
 */
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace CincinnatiLaserComponent
{
    public class CincinnatiLaserConfig
    {
        private readonly DeviceConfig m_InternalConfig;

        public PollSpeedConfig PollTimers;
        public CountersConfig Counters;
        public MachineStatusConfig MachineStatus;
        public ConnectionStatusConfig ConnectionStatus;

        public CincinnatiLaserConfig(DeviceConfig internalConfig)
        {
            m_InternalConfig = internalConfig;

            // Each section gets the wrapped config by ref rather than a copy of its values.
            Counters = new CountersConfig(ref m_InternalConfig);
            MachineStatus = new MachineStatusConfig(ref m_InternalConfig);
            PollTimers = new PollSpeedConfig(ref m_InternalConfig);
            ConnectionStatus = new ConnectionStatusConfig(ref m_InternalConfig);
        }

        public string LogLocation
        {
            // C:\ is passed to GetString as the fallback value for the LogLocation key.
            get { return m_InternalConfig.GetString(Keys.LogLocation, @"C:\"); }
            set { m_InternalConfig.SetString(Keys.LogLocation, value); }
        }

        private static class Keys
        {
            public const string LogLocation = "LogLocation";
        }
    }
}
