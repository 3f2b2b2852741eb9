using System.Collections.Generic;
using System.Linq;
using System.Text;
using Predator.CNCService.Plugins;

using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Configurations.Templates;

namespace JSONComponent.JSONVersion
{
    /// <summary>
    /// Configuration information for the JSON protocol (passed from XMLConfiguration set via Agent)
    /// </summary>
    public class JSONConfiguration
    {
        // Use the supplied machineConfig as the internal storage
        private DeviceConfig m_InternalConfig = new DeviceConfig();

        /// <summary>
        /// These fields are passed by ref into the tag state machine, so they are fields, not
        /// properties.
        /// </summary>
        public ConnectionStatusConfig ConnectionStatus;
        public TagConfig TagConfiguration;
        public ThresholdTagConfig ThresholdTagConfiguration;
        public PollSpeedConfig PollTimers;

        /// <summary>
        /// Gets or sets Address
        /// </summary>
        public string ResourceLocation
        {
            get
            {
                // When no address is configured, polling uses the local loopback over HTTP.
                return m_InternalConfig.GetString("Address", "http://127.0.0.1");
            }
            set
            {
                m_InternalConfig.SetString("Address", value);
            }
        }

        public DeviceConfig GetMachineConfig()
        {
            return this.m_InternalConfig;
        }

        /// <summary>
        /// Keys listed for saving; only the address is read in this code.
        /// </summary>
        public static readonly List<string> EntriesToSave =
                new List<string> {
                    "Address",
                    "RootNameSpace"
            };

        /// <summary>
        /// Initialize a configuration for JSON using a generic machineConfig
        /// </summary>
        public JSONConfiguration(ref DeviceConfig config)
        {
            // The caller's DeviceConfig is used as the store rather than copied, so every setter
            // and template default below writes into the machine configuration.
            m_InternalConfig = config; // Save off the reference because we are modifying the caller's config values
            ConnectionStatus = new ConnectionStatusConfig(ref m_InternalConfig);
            PollTimers = new PollSpeedConfig(ref m_InternalConfig);

            // Marks the shared config as JSON.
            config.ProtocolVersion = "JSON";

            TagTemplate tagTemplates = new TagTemplate();
            tagTemplates.EnabledKeyTemplate = "ItemEnable{0}";
            tagTemplates.TagKeyTemplate = "JPath{0}";
            tagTemplates.EmptyValueKeyTemplate = "EmptyValueOutput{0}";
            tagTemplates.ValueKeyTemplate = "Value{0}";
            tagTemplates.StartKeyTemplate = "Start{0}";
            tagTemplates.EndKeyTemplate = "End{0}";
            // The JPath{0} key holds each tag's JSON path query; up to 50 entries are set up, but
            // polling reads only the first 10 without an enterprise licence.
            this.TagConfiguration = new TagConfig(ref m_InternalConfig, tagTemplates, 50u);


            ThresholdTagTemplate tagThreshold = new ThresholdTagTemplate();
            tagThreshold.ThresholdEnableKeyTemplate = "ThresholdTagEnable{0}"; // This serves as the default enable
            tagThreshold.ThresholdTagKeyTemplate = "ThresholdTag{0}";
            tagThreshold.ThresholdOutputKeyTemplate = "ThresholdOutput{0}";
            tagThreshold.ThresholdDeltaPercentKeyTemplate = "ThresholdDeltaPercent{0}";
            // Threshold tags also allow 50 entries, but they are only evaluated on enterprise
            // installs.
            this.ThresholdTagConfiguration = new ThresholdTagConfig(ref m_InternalConfig, tagThreshold, 50u);
        }
    }
}
