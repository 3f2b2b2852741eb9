/*
 * Wraps a DeviceConfig and exposes the text-file settings as typed properties that read and write
 * the wrapped config by key, with defaults for missing keys. The constructor passes the same
 * config by ref to connection-status, poll-speed, regex and regex-threshold sub-configs, so all of
 * them share one store. StripConfiguration builds a fresh DeviceConfig holding only the general
 * device fields plus the keys that each sub-config and this class list for saving.
 * GetMachineConfig hands back the wrapped instance itself.
 */
namespace TextFileComponent.Configuration
{
    using System.Collections.Generic;
    using Predator.CNCService.Plugins;
    using Predator.CNCService.Plugins.Standard_Configurations;

    /// <summary>
    /// TextFile config thin-client.
    /// </summary>
    public class TextFileConfig
    {
        #region Private variables

        /// <summary>
        /// The single backing store. Every property and sub-config reads and writes it, and
        /// GetMachineConfig returns it without copying.
        /// </summary>
        private readonly DeviceConfig m_InternalConfig;

        public ConnectionStatusConfig ConnectionStatus;
        public PollSpeedConfig PollTimers;
        public RegexConfig RegexConfiguration;
        public RegexThresholdConfig RegexThresholdConfiguration;

        /// <summary>
        /// List of entries to save
        /// </summary>
        static readonly List<string> EntriesToSave = new List<string>
                                                         {
                                                             // Settings.
                                                             "IPAddress",
                                                             "ReadFromEndOnStart"
                                                         };
        #endregion

        #region Get/Set

        public string Address
        {
            get
            {
                return m_InternalConfig.GetString("IPAddress", "127.0.0.1");
            }
            set
            {
                m_InternalConfig.SetString("IPAddress", value);
            }
        }

        public bool ReadFromEndOnStart
        {
            get
            {
                // Defaults to false. The terminal sets it back to false after skipping its first
                // non-empty read, so the cleared value is written into the wrapped DeviceConfig.
                return m_InternalConfig.GetBool("ReadFromEndOnStart", false);
            }
            set
            {
                m_InternalConfig.SetBool("ReadFromEndOnStart", value);
            }
        }

        #endregion

        #region Constructors

        public TextFileConfig(DeviceConfig internalConfig)
        {
            m_InternalConfig = internalConfig;

            // Each sub-config gets the field by ref, so it shares the store behind Address and
            // ReadFromEndOnStart rather than holding a separate copy.
            ConnectionStatus = new ConnectionStatusConfig(ref m_InternalConfig);
            PollTimers = new PollSpeedConfig(ref m_InternalConfig);
            // The 50u passed here is also passed to EntriesToSave in StripConfiguration, so the
            // two sites carry the same value and are changed together.
            RegexConfiguration = new RegexConfig(ref m_InternalConfig, new RegexTemplate(), 50u);
            RegexThresholdConfiguration = new RegexThresholdConfig(ref m_InternalConfig, new RegexThresholdTemplate(), 50u);
        }

        #endregion

        #region public methods

        /// <summary>
        /// Write relevant information to the calling configuration data struct
        /// </summary>
        public DeviceConfig StripConfiguration()
        {
            // Reads come from a clone, so building the stripped config only reads from a copy of
            // the live store.
            var complete = (DeviceConfig) m_InternalConfig.Clone();

            // Only these general device fields are copied as properties. Every protocol-specific
            // setting enters through the key loops below.
            var returnConfig = new DeviceConfig
                                   {
                                       PerMachineLoggingEnabled = complete.PerMachineLoggingEnabled,
                                       AdvancedMachineConnection = complete.AdvancedMachineConnection,
                                       LogPath = complete.LogPath,
                                       DeviceName = complete.DeviceName,
                                       Disabled = complete.Disabled,
                                       Protocol = complete.Protocol,
                                       ProtocolVersion = complete.ProtocolVersion,
                                       ProtocolDllPath = complete.ProtocolDllPath,
                                       PredatorPort = complete.PredatorPort,
                                       PredatorAddress = complete.PredatorAddress
                                   };

            // A listed key missing from the config is written as an empty string rather than being
            // skipped, so the result always contains every listed key.
            foreach (string setting in ConnectionStatusConfig.EntriesToSave)
            {
                returnConfig[setting] = complete.GetString(setting, string.Empty);
            }

            foreach (string setting in PollSpeedConfig.EntriesToSave)
            {
                returnConfig[setting] = complete.GetString(setting, string.Empty);
            }

            // Unlike the static lists above, the regex key lists come from the instances and
            // depend on the count argument, here 50u.
            foreach (string setting in RegexConfiguration.EntriesToSave(50u))
            {
                returnConfig[setting] = complete.GetString(setting, string.Empty);
            }
            foreach (string setting in RegexThresholdConfiguration.EntriesToSave(50u))
            {
                returnConfig[setting] = complete.GetString(setting, string.Empty);
            }


            // This class's own keys, IPAddress and ReadFromEndOnStart, are copied last in the same
            // string form.
            foreach (string setting in EntriesToSave)
            {
                returnConfig[setting] = complete.GetString(setting, string.Empty);
            }

            return returnConfig;
        }

        public DeviceConfig GetMachineConfig()
        {
            // Returns the live instance, not a copy, so changes made through it affect this
            // wrapper's properties.
            return m_InternalConfig;
        }

        #endregion
    }
}
