/*
 * Wraps one DeviceConfig key/value store and exposes the Gerber connection settings as typed
 * properties. Each property reads its key with a default and writes straight back into that same
 * store. The constructor also builds five configuration groups over the same DeviceConfig, so the
 * groups and the properties share one set of values. StripConfiguration builds a new DeviceConfig
 * from a clone of the store. It copies the device-level members, the keys listed here and the keys
 * in each group's own EntriesToSave list.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using System.Collections.Generic;

namespace SecureGerberComponent
{
    /// <summary>
    /// Configurable Options for Gerber
    /// </summary>
    ///
    public class SecureGerberConfiguration
    {
        #region Constants

        /// <summary>
        /// These are the keys StripConfiguration copies for this class, so each name must match the
        /// key its property uses. MachineName and the Predator values are not listed here because
        /// StripConfiguration copies them through DeviceConfig members instead.
        /// </summary>
        private static readonly List<string> EntriesToSave = new List<string>
        {
            // general
            "Address", "Port", "GerberType", "UserName", "Password", "Instance"
        };

        #endregion

        #region Variables

        /// <summary>
        /// This is the single backing store for every property below and for all five groups, so a
        /// write through any of them is visible to the others.
        /// </summary>
        private readonly DeviceConfig m_InternalConfig;

        #endregion

        #region Constructors

        public SecureGerberConfiguration(DeviceConfig internalConfig)
        {
            m_InternalConfig = internalConfig;
            // Every group is handed the same config that was passed in, by reference, before any
            // property is read.
            Counters = new CountersConfig(ref internalConfig);
            SpindleFeedRapid = new SpindleFeedRapidConfig(ref internalConfig);
            MachineStatus = new MachineStatusConfig(ref internalConfig);
            ConnectionStatus = new ConnectionStatusConfig(ref internalConfig);
            PollTimers = new PollSpeedConfig(ref internalConfig);
        }

        #endregion

        #region Encode decode string
        /// <summary>
        /// The same value is passed to both the encoded read and the encoded write of Password, so
        /// the getter and setter must keep using one value.
        /// </summary>
        string Encoded = "ENCODING_KEY_PLACEHOLDER";
        #endregion

        #region Properties

        public string GerberType
        {
            // The default is "Paragon" when the key is absent. Device lowercases this value and
            // compares it with "paragon" to choose the database tag.
            get { return m_InternalConfig.GetString("GerberType", "Paragon"); }
            set { m_InternalConfig.SetString("GerberType", value); }
        }

        public string Instance
        {
            get { return m_InternalConfig.GetString("Instance", string.Empty); }
            set { m_InternalConfig.SetString("Instance", value); }
        }

        public string UserName
        {
            get { return m_InternalConfig.GetString("UserName", string.Empty); }
            set { m_InternalConfig.SetString("UserName", value); }
        }

        public string Password
        {
            // The value is stored encoded and decoded on read, with an empty default.
            get { return m_InternalConfig.GetEncodedString("Password", Encoded, string.Empty); }
            set { m_InternalConfig.SetEncodedString("Password", Encoded, value); }
        }

        #endregion

        #region MachineConfigs

        public string MachineName
        {
            get { return m_InternalConfig.DeviceName; }
            set { m_InternalConfig.DeviceName = value; }
        }

        public string Address
        {
            get { return m_InternalConfig.GetString("Address", "127.0.0.1"); }
            set { m_InternalConfig.SetString("Address", value); }
        }

        public uint Port
        {
            // The default is 8195, and 0 and ushort.MaxValue (65535) are passed to GetUInt as the
            // allowed range.
            get { return m_InternalConfig.GetUInt("Port", (uint)8195, (uint)0, (uint)ushort.MaxValue); }
            set { m_InternalConfig.SetUInt("Port", value); }
        }

        public uint PredatorPort
        {
            // The default is 30, using the same 0 to 65535 range as Port.
            get { return m_InternalConfig.GetUInt("PredatorPort", (uint)30, (uint)0, (uint)ushort.MaxValue); }
            set { m_InternalConfig.SetUInt("PredatorPort", value); }
        }

        public string PredatorAddress
        {
            get { return m_InternalConfig.GetString("PredatorAddress", "127.0.0.1"); }
            set { m_InternalConfig.SetString("PredatorAddress", value); }
        }

        /// <summary>
        /// Builds a reduced DeviceConfig for saving. It contains the device-level members plus only
        /// the whitelisted keys from this class and from each group.
        /// </summary>
        public DeviceConfig StripConfiguration()
        {
            // Reads come from a clone, so building the save copy never touches the live store.
            var full = (DeviceConfig)m_InternalConfig.Clone();

            var saveFile = new DeviceConfig
            {
                PerMachineLoggingEnabled = full.PerMachineLoggingEnabled,
                AdvancedMachineConnection = full.AdvancedMachineConnection,
                LogPath = full.LogPath,
                DeviceName = full.DeviceName,
                Disabled = full.Disabled,
                Protocol = full.Protocol,
                ProtocolVersion = full.ProtocolVersion,
                ProtocolDllPath = full.ProtocolDllPath,
                PredatorPort = full.PredatorPort,
                PredatorAddress = full.PredatorAddress
            };

            foreach (string name in EntriesToSave)
            {
                // Each value is copied as a string with an empty default, so a listed key that is
                // missing in the source is written as an empty string.
                saveFile[name] = full.GetString(name, string.Empty);
            }

            // Each group owns its own key list, so a new setting is saved only if its name is
            // added to the matching EntriesToSave.
            foreach (string name in PollSpeedConfig.EntriesToSave)
            {
                saveFile[name] = full.GetString(name, string.Empty);
            }

            foreach (string name in CountersConfig.EntriesToSave)
            {
                saveFile[name] = full.GetString(name, string.Empty);
            }

            foreach (string name in SpindleFeedRapidConfig.EntriesToSave)
            {
                saveFile[name] = full.GetString(name, string.Empty);
            }

            foreach (string name in MachineStatusConfig.EntriesToSave)
            {
                saveFile[name] = full.GetString(name, string.Empty);
            }

            foreach (string name in ConnectionStatusConfig.EntriesToSave)
            {
                saveFile[name] = full.GetString(name, string.Empty);
            }

            return saveFile;
        }

        #endregion

        #region ConfigGroups

        /// <summary>
        /// These are public fields rather than properties because the terminal passes them by ref
        /// to the state machine, which a property does not allow.
        /// </summary>
        public ConnectionStatusConfig ConnectionStatus;
        public CountersConfig Counters;
        public SpindleFeedRapidConfig SpindleFeedRapid;
        public MachineStatusConfig MachineStatus;
        public PollSpeedConfig PollTimers;

        #endregion
    }
}
