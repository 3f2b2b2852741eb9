/*
 * Wraps one machine's DeviceConfig as typed settings for the Fanuc backup component. The
 * constructor hands the same DeviceConfig to every section object: machine and connection status,
 * backup style, variable backup, each output target and poll speed. Properties on those sections
 * and on this class therefore read and write one key/value store. Getters pass a fallback value to
 * the store, and for numbers a lower and upper bound as well, while setters write straight
 * through. StripConfiguration builds a reduced copy that holds only the header fields and selected
 * keys.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace FanucBackupComponent.Configuration
{
    public class FanucBackupMachineConfig
    {
        /// <summary>
        /// Store behind every property here and in the section objects; being readonly, it stays
        /// the instance the sections were built from.
        /// </summary>
        private readonly DeviceConfig m_InternalConfig;
        public Predator.CNCService.Plugins.Standard_Configurations.MachineStatusConfig MachineStatus;
        public Predator.CNCService.Plugins.Standard_Configurations.ConnectionStatusConfig ConnectionStatus;
        public BackupStyleConfig BackupStyle;
        public VariableBackupConfig VariableBackup;
        public SQLServerBackupConfig SQLServerBackup;
        public OracleBackupConfig OracleBackup;
        public AccessBackupConfig AccessBackup;
        public CSVBackupConfig CSVBackup;
        public Predator.CNCService.Plugins.Standard_Configurations.PollSpeedConfig PollTimer;

        public FanucBackupMachineConfig(DeviceConfig internalConfig)
        {
            m_InternalConfig = internalConfig;
            // Every section receives this same field, which is also what GetMachineConfig returns.
            MachineStatus = new MachineStatusConfig(ref m_InternalConfig);
            ConnectionStatus = new ConnectionStatusConfig(ref m_InternalConfig);
            VariableBackup = new VariableBackupConfig(ref m_InternalConfig);
            BackupStyle = new BackupStyleConfig(ref m_InternalConfig);
            SQLServerBackup = new SQLServerBackupConfig(ref m_InternalConfig);
            OracleBackup = new OracleBackupConfig(ref m_InternalConfig);
            AccessBackup = new AccessBackupConfig(ref m_InternalConfig);
            CSVBackup = new CSVBackupConfig(ref m_InternalConfig);
            PollTimer = new PollSpeedConfig(ref m_InternalConfig);
        }
        /// <summary>
        /// The name is a DeviceConfig property rather than a keyed entry, so it has no fallback,
        /// and StripConfiguration copies it as a header field.
        /// </summary>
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
        public string Address
        {
            get
            {
                return m_InternalConfig.GetString(Keys.Address, "127.0.0.1");
            }
            set
            {
                m_InternalConfig.SetString(Keys.Address, value);
            }
        }

        public uint Port
        {
            get
            {
                // Passes 8193 as the fallback and 0 and 65535 as the bounds, the full TCP port
                // range.
                return m_InternalConfig.GetUInt(Keys.Port, 8193u, 0u, 65535u);
            }
            set
            {
                m_InternalConfig.SetUInt(Keys.Port, value);
            }
        }

        /// <summary>
        /// StripConfiguration copies PredatorPort and PredatorAddress only through the DeviceConfig
        /// properties of the same name, not through these keyed entries.
        /// </summary>
        public uint PredatorPort
        {
            get
            {
                return m_InternalConfig.GetUInt(Keys.PredatorPort, 30u, 0u, 65535u);
            }
            set
            {
                m_InternalConfig.SetUInt(Keys.PredatorPort, value);
            }
        }
        public string PredatorAddress
        {
            get
            {
                return m_InternalConfig.GetString(Keys.PredatorAddress, "127.0.0.1");
            }
            set
            {
                m_InternalConfig.SetString(Keys.PredatorAddress, value);
            }
        }
        public string Protocol
        {
            get
            {
                return m_InternalConfig.GetString(Keys.Protocol, "FanucBackup");
            }
            set
            {
                m_InternalConfig.SetString(Keys.Protocol, value);
            }
        }
        public string ProtocolVersion
        {
            get
            {
                return m_InternalConfig.GetString(Keys.ProtocolVersion, "1.0");
            }
            set
            {
                m_InternalConfig.SetString(Keys.ProtocolVersion, value);
            }
        }
        public uint SpindleHeadSide
        {
            get
            {
                // GetUInt is given 1 as the fallback and 1 and 32 as the bounds.
                return m_InternalConfig.GetUInt(FanucBackupMachineConfig.Keys.SpindleHeadSide, 1u, 1u, 32u);
            }
            set
            {
                m_InternalConfig.SetUInt(FanucBackupMachineConfig.Keys.SpindleHeadSide, value);
            }
        }
        /// <summary>
        /// Because every section writes to the same store, two sections using the same key string
        /// would read and write one shared entry.
        /// </summary>
        private static class Keys
        {
            public const string Address = "Address";
            public const string Port = "Port";
            public const string SpindleHeadSide = "SpindleHeadSide";
            public const string PredatorPort = "PredatorPort";
            public const string PredatorAddress = "PredatorAddress";
            public const string Protocol = "Protocol";
            public const string ProtocolVersion = "ProtocolVersion";
        }

        /// <summary>
        /// Registers the key in Keys when it is missing, then stores the raw string without parsing
        /// it.
        /// </summary>
        private void SetAddress(string value)
        {
            if (!m_InternalConfig.Keys.Contains(Keys.Address))
            {
                m_InternalConfig.Keys.Add(Keys.Address);
            }
            m_InternalConfig[Keys.Address] = value;
        }
        /// <summary>
        /// When the key is missing, registers it, stores the fallback Uri's text and returns that
        /// Uri. When the stored text cannot be parsed, returns the fallback without overwriting the
        /// entry.
        /// </summary>
        private System.Uri GetAddress()
        {
            System.Uri resultValue;
            System.Uri.TryCreate("http://10.0.0.1", System.UriKind.RelativeOrAbsolute, out resultValue);
            if (!m_InternalConfig.Keys.Contains(Keys.Address))
            {
                m_InternalConfig.Keys.Add(Keys.Address);
                m_InternalConfig[Keys.Address] = resultValue.ToString();
                return resultValue;
            }

            System.Uri retval;
            if (!System.Uri.TryCreate(m_InternalConfig[Keys.Address], System.UriKind.RelativeOrAbsolute, out retval))
            {
                return resultValue;
            }

            return retval;
        }

        /// <summary>
        /// Reads from a clone of the store, not the live one. The result holds the header fields
        /// plus the Address, Port and SpindleHeadSide keys and the keys listed by the poll speed,
        /// variable backup and machine status sections. Entries of the other sections, such as the
        /// database and CSV settings, are not copied.
        /// </summary>
        public DeviceConfig StripConfiguration()
        {
            DeviceConfig tempConfig = (DeviceConfig)m_InternalConfig.Clone();

            DeviceConfig retConfig = new DeviceConfig
             {
                 PerMachineLoggingEnabled = tempConfig.PerMachineLoggingEnabled,
                 AdvancedMachineConnection = tempConfig.AdvancedMachineConnection,
                 LogPath = tempConfig.LogPath,
                 DeviceName = tempConfig.DeviceName,
                 Disabled = tempConfig.Disabled,
                 Protocol = tempConfig.Protocol,
                 ProtocolVersion = tempConfig.ProtocolVersion,
                 ProtocolDllPath = tempConfig.ProtocolDllPath,
                 PredatorPort = tempConfig.PredatorPort,
                 PredatorAddress = tempConfig.PredatorAddress
             };

            // An empty fallback means every listed key appears in the result, set to an empty
            // string when the source lacks it.
            retConfig[Keys.Address] = tempConfig.GetString(Keys.Address, string.Empty);
            retConfig[Keys.Port] = tempConfig.GetString(Keys.Port, string.Empty);
            retConfig[Keys.SpindleHeadSide] = tempConfig.GetString(Keys.SpindleHeadSide, string.Empty);

            foreach (var entry in Predator.CNCService.Plugins.Standard_Configurations.PollSpeedConfig.EntriesToSave)
            {
                retConfig[entry] = tempConfig.GetString(entry, string.Empty);
            }

            foreach (var entry in VariableBackupConfig.EntriesToSave)
            {
                retConfig[entry] = tempConfig.GetString(entry, string.Empty);
            }

            foreach (var entry in MachineStatusConfig.EntriesToSave)
            {
                retConfig[entry] = tempConfig.GetString(entry, string.Empty);
            }      
            return retConfig;
        }

        /// <summary>
        /// Returns the store the properties read and write, whereas StripConfiguration builds a new
        /// one.
        /// </summary>
        public DeviceConfig GetMachineConfig()
        {
            return m_InternalConfig;
        }
    }
}
