/*
 * Exposes one numbered threshold entry as properties that read and write straight through to a
 * shared DeviceConfig, keeping no values of their own. Each property builds its settings key by
 * filling a ModBusThresholdEntryTemplate pattern with the request-type text and Index, so entries
 * differing in either never share a key. ReadType and ReadTypeAsString are two views of one stored
 * key, both passed through ReadTypeExt.
 */
using Predator.CNCService.Plugins;

namespace ModBusComponent.Configuration
{
    /// <summary>
    /// A single threshold entry stored in the device settings.
    /// </summary>
    public class ModBusThresholdEntryConfig
    {
        private DeviceConfig m_InternalConfig;

        /// <summary>
        /// Part of every key, so changing it after construction points all properties at another
        /// entry's settings.
        /// </summary>
        public uint Index { get; set; }

        /// <summary>
        /// Parses the stored text and formats it again, so any alias comes back canonical: stored
        /// "dword" reads as "Double Word", and the setter stores "f" as "Float HL". Unrecognized
        /// text is kept as "C String HL", blank text as "Word".
        /// </summary>
        public string ReadTypeAsString
        {
            get
            {
                string key = string.Format(ModBusThresholdEntryTemplate.ReadStyleKeyTemplate, m_TypeText, Index);
                string defaultValue = ReadTypeExt.ToString(ReadType.Word);
                string stored = m_InternalConfig.GetString(key, defaultValue);
                string result = ReadTypeExt.ToString(ReadTypeExt.Parse(stored));
                return result;
            }
            set
            {
                string key = string.Format(ModBusThresholdEntryTemplate.ReadStyleKeyTemplate, m_TypeText, Index);
                string normalized = ReadTypeExt.ToString(ReadTypeExt.Parse(value));
                m_InternalConfig.SetString(key, normalized);
            }
        }

        /// <summary>
        /// Shares its key with ReadTypeAsString, with "Word" as the default passed to GetString.
        /// </summary>
        public ReadType ReadType
        {
            get
            {
                string key = string.Format(ModBusThresholdEntryTemplate.ReadStyleKeyTemplate, m_TypeText, Index);
                string defaultValue = ReadTypeExt.ToString(ModBusComponent.Configuration.ReadType.Word);
                string stored = m_InternalConfig.GetString(key, defaultValue);
                return ReadTypeExt.Parse(stored);
            }
            set
            {
                string key = string.Format(ModBusThresholdEntryTemplate.ReadStyleKeyTemplate, m_TypeText, Index);
                m_InternalConfig.SetString(key, ReadTypeExt.ToString(value));
            }
        }

        // Raised when Enabled is set, so that every binding to it follows (Mono refreshes no other binding on a write).
        public event System.EventHandler EnabledChanged;
        /// <summary>
        /// The event fires on every set, also when the value written equals the stored one.
        /// </summary>
        public bool Enabled
        {
            get { return m_InternalConfig.GetBool(string.Format(ModBusThresholdEntryTemplate.EnabledKeyTemplate, m_TypeText, Index), false); }
            set { m_InternalConfig.SetBool(string.Format(ModBusThresholdEntryTemplate.EnabledKeyTemplate, m_TypeText, Index), value); EnabledChanged?.Invoke(this, System.EventArgs.Empty); }
        }

        public uint Address
        {
            // The getter passes 0, 0 and 99999 to GetUInt, while the setter hands value to SetUInt
            // without them.
            get { return m_InternalConfig.GetUInt(string.Format(ModBusThresholdEntryTemplate.AddressKeyTemplate, m_TypeText, Index), 0, 0, 99999); }
            set { m_InternalConfig.SetUInt(string.Format(ModBusThresholdEntryTemplate.AddressKeyTemplate, m_TypeText, Index), value); }
        }

        public string Output
        {
            get { return m_InternalConfig.GetString(string.Format(ModBusThresholdEntryTemplate.OutputKeyTemplate, m_TypeText, Index), string.Empty); }
            set { m_InternalConfig.SetString(string.Format(ModBusThresholdEntryTemplate.OutputKeyTemplate, m_TypeText, Index), value); }
        }

        public uint Threshold
        {
            // As with Address, the extra arguments 0, 0 and 100 appear only on the read side.
            get { return m_InternalConfig.GetUInt(string.Format(ModBusThresholdEntryTemplate.ThresholdKeyTemplate, m_TypeText, Index), 0, 0, 100); }
            set { m_InternalConfig.SetUInt(string.Format(ModBusThresholdEntryTemplate.ThresholdKeyTemplate, m_TypeText, Index), value); }
        }

        private string m_TypeText = string.Empty;

        public ModBusThresholdEntryConfig(ref DeviceConfig config, RequestType requestType, uint index)
        {
            m_InternalConfig = config;
            Index = index;
            // Fixed for the object's lifetime; HoldingRegister with index 3, for example, gives
            // keys such as "HoldingRegisterThresholdEnabled3".
            m_TypeText = RequestTypeExtension.ToSettingsFriendlyString(requestType);
        }
    }
}
