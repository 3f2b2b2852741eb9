/*
 * Exposes one device's stored settings as typed properties over a single DeviceConfig: machine
 * URL, port, connection status and poll speed helpers, and a list of input coil entries. The
 * constructor hands the same config to every helper and coil entry, so all of them read and write
 * the one store.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace PredatorMDC3GComponent.Configuration
{
    public class MDC3GConfiguration
    {
        private DeviceConfig m_InternalConfig;

        public ConnectionStatusConfig ConnectionStatusConfiguration;
        public PollSpeedConfig PollTimers;
        public List<InputCoilConfiguration> InputCoilConfig;

        public MDC3GConfiguration(ref DeviceConfig config)
        {
            m_InternalConfig = config;
            ConnectionStatusConfiguration = new ConnectionStatusConfig(ref config);
            PollTimers = new PollSpeedConfig(ref config);

            InputCoilConfig = new List<InputCoilConfiguration>();
            // Indices run 0 to 24, giving 25 entries that line up with the 25 coils
            // Device.ReadCoils fetches.
            for (uint i= 0; i < 25; i++)
                InputCoilConfig.Add(new InputCoilConfiguration(ref config, i));
        }

        public DeviceConfig GetInternalConfig()
        {
            return m_InternalConfig;
        }


        /// <summary>
        /// Gets or sets the MachineURL parameter from the configuration.
        /// </summary>
        public string MachineURL
        {
            get { return m_InternalConfig.GetString("MachineURL", ""); }
            set { m_InternalConfig.SetString("MachineURL", value); }
        }

        /// <summary>
        /// Gets or sets the port parameter from the configuration.
        /// </summary>
        public int Port
        {
            // The fallback here is 510, unlike Device.Connect's own default of 502.
            get { return m_InternalConfig.GetInt("Port", 510, 1, 65535); }
            set { m_InternalConfig.SetInt("Port", value); }
        }
    }

}
