/*
 * Wraps a host device configuration and exposes it as typed settings for the OPC terminal. The
 * constructor builds the standard connection-status, poll-speed, tag and threshold-tag sections
 * from the passed configuration, while the machine IP and server name properties read and write
 * string keys on the stored configuration directly.
 */
using System;
using System.Text;
using System.Diagnostics.CodeAnalysis;

namespace SecureOPCComponent
{
    public class SecureOPCConfig
    {
        /// <summary>
        /// Stored so GetInternalConfig and the keyed properties work against the configuration
        /// given to the constructor.
        /// </summary>
        Predator.CNCService.Plugins.DeviceConfig m_InternalConfig;

        public Predator.CNCService.Plugins.Standard_Configurations.ConnectionStatusConfig ConnectionStatusConfiguration;
        public Predator.CNCService.Plugins.Standard_Configurations.TagConfig TagConfiguration;
        public Predator.CNCService.Plugins.Standard_Configurations.ThresholdTagConfig ThresholdTagConfiguration;
		public Predator.CNCService.Plugins.Standard_Configurations.PollSpeedConfig PollTimers;

        public SecureOPCConfig(ref Predator.CNCService.Plugins.DeviceConfig config)
        {
            m_InternalConfig = config;
            ConnectionStatusConfiguration = new Predator.CNCService.Plugins.Standard_Configurations.ConnectionStatusConfig(ref config);
            PollTimers = new Predator.CNCService.Plugins.Standard_Configurations.PollSpeedConfig(ref config);
            // The {0} in each key template is formatted with an entry number, e.g. entry 3 would
            // give keys Tag3, TagEnable3 and Value3; threshold tags use the same scheme with their
            // own key names.
            TagConfiguration = new Predator.CNCService.Plugins.Standard_Configurations.TagConfig(ref config, new Predator.CNCService.Plugins.Standard_Configurations.Templates.TagTemplate() { EnabledKeyTemplate = "TagEnable{0}", TagKeyTemplate = "Tag{0}", EmptyValueKeyTemplate = "EmptyValue{0}", ValueKeyTemplate = "Value{0}", StartKeyTemplate = "Start{0}", EndKeyTemplate = "End{0}" }, 50u);
            ThresholdTagConfiguration = new Predator.CNCService.Plugins.Standard_Configurations.ThresholdTagConfig(ref config, new Predator.CNCService.Plugins.Standard_Configurations.Templates.ThresholdTagTemplate() { ThresholdEnableKeyTemplate = "ThresholdTagEnable{0}", ThresholdTagKeyTemplate = "ThresholdTag{0}", ThresholdOutputKeyTemplate = "ThresholdOutput{0}", ThresholdDeltaPercentKeyTemplate = "ThresholdDeltaPercent{0}" }, 50u);
        }

        public Predator.CNCService.Plugins.DeviceConfig GetInternalConfig()
        {
            return m_InternalConfig;
        }

        public Int16 ID
        {
            // The cast keeps only the low 16 bits of the name's hash code, e.g. 0x00012345 becomes
            // 0x2345, so different device names can produce the same ID.
            get { return (Int16)m_InternalConfig.DeviceName.GetHashCode(); }
        }

        public string MachineName
        {
            get { return m_InternalConfig.DeviceName; }
        }

        public string MachineIP
        {
            // An unset key reads as an empty string rather than null.
            get { return m_InternalConfig.GetString("MachineIP", ""); }
            set { m_InternalConfig.SetString("MachineIP", value); }
        }

        public string OPCServerName
        {
            get { return m_InternalConfig.GetString("OPCServerName", ""); }
            set { m_InternalConfig.SetString("OPCServerName", value); }
        }
    }
}
