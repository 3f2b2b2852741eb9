using System.Collections.Generic;
using Predator.CNCService.Plugins;

namespace SecureHIDComponent.Configuration
{
    /// <summary>
    /// Stores a unique RegEx configuration.
    /// </summary>
    public class RegexEntryConfig
    {
        /// <summary>
        /// Position of this entry within the machine configuration.
        /// </summary>
        public uint Index { get; set; }

        /// <summary>
        /// Supplies the format strings that, with Index, build this entry's keys.
        /// </summary>
        private RegexEntryTemplate RegTemplate { get; set; }
 
       /// <summary>
        /// Prepare a list of all saved slots that will be saved for this instance index.
        /// </summary>
        /// <returns>The desired list of slots.</returns>
        public List<string> EntriesSaveSlots()
        {
            // The four keys must match those used by the properties below, or saved values will
            // not reload.
            List<string> temp = new List<string>();            
            // With the default template and Index 3, this gives "ItemEnable3".
            temp.Add(string.Format(RegTemplate.EnabledKeyTemplate, Index));
            temp.Add(string.Format(RegTemplate.RegexKeyTemplate, Index));
            temp.Add(string.Format(RegTemplate.SampleKeyTemplate, Index));
            temp.Add(string.Format(RegTemplate.OutputKeyTemplate, Index));
            return temp;
        }
  

        /// <summary>
        /// Create a new regular expression configuration object.
        /// </summary>
        /// <param name="config">The machine configuration to update.</param>
        /// <param name="index">How this regex entry should index within the machine configuraiton.</param>
        /// <param name="regTemplate">Formatting instructions on how to offset ohter settings.</param>
        public RegexEntryConfig(ref DeviceConfig config, uint index, RegexEntryTemplate regTemplate)
        {
            // The store is shared with HIDConfig, so changes here appear in the plugin's
            // configuration.
            m_InternalConfig = config;
            Index = index;
            RegTemplate = regTemplate;
        }


        private DeviceConfig m_InternalConfig;

        // Raised when Enabled is set, so that every binding to it follows (Mono refreshes no other binding on a write).
        public event System.EventHandler EnabledChanged;
        public bool Enabled
        {
            // Entries are disabled until explicitly enabled.
            get { return m_InternalConfig.GetBool(string.Format(RegTemplate.EnabledKeyTemplate, Index), false); }
            set { m_InternalConfig.SetBool(string.Format(RegTemplate.EnabledKeyTemplate, Index), value); EnabledChanged?.Invoke(this, System.EventArgs.Empty); }
        }

        public string Regex
        {
            // The key is rebuilt from Index on every access, so changing Index moves the entry to
            // other stored values.
            get { return m_InternalConfig.GetString(string.Format(RegTemplate.RegexKeyTemplate, Index), string.Empty); }
            set { m_InternalConfig.SetString(string.Format(RegTemplate.RegexKeyTemplate, Index), value); }
        }

        public string Sample
        {
            get { return m_InternalConfig.GetString(string.Format(RegTemplate.SampleKeyTemplate, Index), string.Empty); }
            set { m_InternalConfig.SetString(string.Format(RegTemplate.SampleKeyTemplate, Index), value); }
        }

        public string Output
        {
            get { return m_InternalConfig.GetString(string.Format(RegTemplate.OutputKeyTemplate, Index), string.Empty); }
            set { m_InternalConfig.SetString(string.Format(RegTemplate.OutputKeyTemplate, Index), value); }
        }
    }
}
