/*
 * Wraps a DeviceConfig for an OPC device and builds typed configuration sections from it. The
 * constructor passes the same DeviceConfig by reference to the connection status, poll speed, tag
 * and threshold tag sections. The two tag sections also get key templates and a count of 50.
 * Properties read the device name, derive a short ID from it, and get or set a URL stored under a
 * string key.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Configurations.Templates;

namespace OPCComponent
{
    public class OPCConfig
    {
        /// <summary>
        /// Kept so that GetInternalConfig and the properties read the DeviceConfig given to the
        /// constructor.
        /// </summary>
        private DeviceConfig m_InternalConfig;

        public ConnectionStatusConfig ConnectionStatusConfiguration;
        public TagConfig TagConfiguration;
        public ThresholdTagConfig ThresholdTagConfiguration;
        public PollSpeedConfig PollTimers;

        public OPCConfig(ref DeviceConfig config)
        {
            m_InternalConfig = config;

            ConnectionStatusConfiguration = new ConnectionStatusConfig(ref config);

            PollTimers = new PollSpeedConfig(ref config);

            // Every key template holds a {0} placeholder, and TagConfig decides how that
            // placeholder is filled.
            TagTemplate tagTemplate = new TagTemplate()
            {
                EnabledKeyTemplate = "TagEnable{0}",
                TagKeyTemplate = "Tag{0}",
                EmptyValueKeyTemplate = "EmptyValue{0}",
                ValueKeyTemplate = "Value{0}",
                StartKeyTemplate = "Start{0}",
                EndKeyTemplate = "End{0}",
            };

            TagConfiguration = new TagConfig(ref config,
                tagTemplate,
                50);

            ThresholdTagTemplate thresholdTagTemplate = new ThresholdTagTemplate()
            {
                ThresholdEnableKeyTemplate = "ThresholdTagEnable{0}",
                ThresholdTagKeyTemplate = "ThresholdTag{0}",
                ThresholdOutputKeyTemplate = "ThresholdOutput{0}",
                ThresholdDeltaPercentKeyTemplate = "ThresholdDeltaPercent{0}",
            };

            ThresholdTagConfiguration = new ThresholdTagConfig(ref config,
                thresholdTagTemplate,
                50);
        }

        public DeviceConfig GetInternalConfig()
        {
            return m_InternalConfig;
        }

        public short ID
        {
            get
            {
                // The cast keeps only the low 16 bits of the name's hash, so two different device
                // names can give the same ID.
                return (short)(m_InternalConfig.DeviceName.GetHashCode());
            }
        }

        public string MachineName
        {
            get
            {
                return m_InternalConfig.DeviceName;
            }
        }

        public string MachineURL
        {
            get
            {
                return m_InternalConfig.GetString("MachineURL", "");
            }
            // Writes under the same "MachineURL" key that the getter reads.
            set
            {
                m_InternalConfig.SetString("MachineURL", value);
            }
        }
    }
}
