/*
 * Exposes a DeviceConfig's settings as typed properties. Each property reads or writes one named
 * entry, giving a default and, for numbers, bounds. The constructor builds the section objects
 * over that same DeviceConfig, so the sections and this class all share one store.
 * StripConfiguration builds a new DeviceConfig from a clone. It holds the device-level fields,
 * this class's four keys, and the keys of the poll-speed, counter, spindle/feed/rapid,
 * machine-status and connection-status sections. Tag, threshold-tag and program-override entries
 * are not copied.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Configurations.Templates;
using System.Collections.Generic;

namespace SecureSiemensComponent
{
    public class SecureSiemensConfiguration
    {
        //this is a reference to the device, storage and retrieval of configuration is handled here.
        readonly private DeviceConfig m_InternalConfig;

        /// <summary>
        /// Every section receives the same DeviceConfig by ref. The tag and threshold-tag sections
        /// also get a fresh template and the value 50.
        /// </summary>
        public SecureSiemensConfiguration(DeviceConfig internalConfig)
        {
            m_InternalConfig = internalConfig;
            Counters = new CountersConfig(ref internalConfig);
            SpindleFeedRapid = new SpindleFeedRapidConfig(ref internalConfig);
            MachineStatus = new MachineStatusConfig(ref internalConfig);
            Tags = new TagConfig(ref internalConfig, new TagTemplate(), 50);
            ThresholdTags = new ThresholdTagConfig(ref internalConfig, new ThresholdTagTemplate(), 50);
            ProgramOverride = new ProgramOverrideConfig(ref internalConfig);
            PollTimers = new PollSpeedConfig(ref internalConfig);
            ConnectionStatus = new ConnectionStatusConfig(ref internalConfig);
        }

        public ConnectionStatusConfig ConnectionStatus;
        public CountersConfig Counters;
        public SpindleFeedRapidConfig SpindleFeedRapid;
        public MachineStatusConfig MachineStatus;
        public TagConfig Tags;
        public ThresholdTagConfig ThresholdTags;
        public ProgramOverrideConfig ProgramOverride;
        public PollSpeedConfig PollTimers;

        public uint SpindleHeadSide
        {
            get
            {
                // The read passes default 1 and bounds 1 and 32 to GetUInt. The setter writes the
                // value as given, with no range check here.
                return m_InternalConfig.GetUInt("SpindleHeadSide", 1, 1, 32);
            }
            set
            {
                m_InternalConfig.SetUInt("SpindleHeadSide", value);
            }
        }

        //Properties Setter and Getter for each of the properties.
        public string MachineName
        {
            get
            {
                return m_InternalConfig.DeviceName;
            }
            set
            {
                m_InternalConfig.DeviceName = value;
            }
        }

        /// <summary>
        /// Gets and sets the Address
        /// </summary>
        public string Address
        {
            get
            {
                return m_InternalConfig.GetString("Address", "127.0.0.1");
            }
            set
            {
                m_InternalConfig.SetString("Address", value);
            }
        }

        /// <summary>
        /// Gets and sets the Port
        /// </summary>
        public uint Port
        {
            get
            {
                // The default is 8195, with bounds 0 to 65535, the full TCP port range.
                return m_InternalConfig.GetUInt("Port", 8195, 0, 65535);
            }
            set
            {
                m_InternalConfig.SetUInt("Port", value);
            }
        }
        public uint PredatorPort
        {
            get
            {
                // This uses the same bounds as Port, but its own default of 30.
                return m_InternalConfig.GetUInt("PredatorPort", 30, 0, 65535);
            }
            set
            {
                m_InternalConfig.SetUInt("PredatorPort", value);
            }
        }

        public string PredatorAddress
        {
            get
            {
                return m_InternalConfig.GetString("PredatorAddress", "127.0.0.1");
            }
            set
            {
                m_InternalConfig.SetString("PredatorAddress", value);
            }
        }

        /// <summary>
        /// The result holds only the fields and keys listed here. A key from any list that is
        /// missing in the source becomes an empty string, because each copy uses GetString with
        /// string.Empty as the default.
        /// </summary>
        public DeviceConfig StripConfiguration()
        {
            // All values are read from this clone rather than from m_InternalConfig directly.
            DeviceConfig configCopy = (DeviceConfig)m_InternalConfig.Clone();
            DeviceConfig strippedConfig = new DeviceConfig
            {
                PerMachineLoggingEnabled = configCopy.PerMachineLoggingEnabled,
                AdvancedMachineConnection = configCopy.AdvancedMachineConnection,
                LogPath = configCopy.LogPath,

                DeviceName = configCopy.DeviceName,
                Disabled = configCopy.Disabled,

                Protocol = configCopy.Protocol,
                ProtocolVersion = configCopy.ProtocolVersion,
                ProtocolDllPath = configCopy.ProtocolDllPath,
                PredatorPort = configCopy.PredatorPort,
                PredatorAddress = configCopy.PredatorAddress,
            };

            // This class's own keys come first, then each section's static EntriesToSave list. If
            // two lists share a key, the later loop wins.
            foreach (var entry in EntriesToSave)
            {
                strippedConfig[entry] = configCopy.GetString(entry, string.Empty);
            }
            foreach (var entry in PollSpeedConfig.EntriesToSave)
            {
                strippedConfig[entry] = configCopy.GetString(entry, string.Empty);
            }
            foreach (var entry in CountersConfig.EntriesToSave)
            {
                strippedConfig[entry] = configCopy.GetString(entry, string.Empty);
            }
            foreach (var entry in SpindleFeedRapidConfig.EntriesToSave)
            {
                strippedConfig[entry] = configCopy.GetString(entry, string.Empty);
            }
            foreach (var entry in MachineStatusConfig.EntriesToSave)
            {
                strippedConfig[entry] = configCopy.GetString(entry, string.Empty);
            }
            foreach (var entry in ConnectionStatusConfig.EntriesToSave)
            {
                strippedConfig[entry] = configCopy.GetString(entry, string.Empty);
            }

            return strippedConfig;
        }

        /// <summary>
        /// MachineName is not listed here because it is stored as DeviceName, which is copied as a
        /// field above. The same holds for the two address/port fields that DeviceConfig carries
        /// directly.
        /// </summary>
        private readonly static List<string> EntriesToSave = new List<string>()
        {
            "Address",
            "Port",
            "SpindleHeadSide",
            "SpindleHeadSideEnabled",
        };
    }
}
