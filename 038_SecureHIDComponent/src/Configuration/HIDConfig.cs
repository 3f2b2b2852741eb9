using System.Collections.Generic;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace SecureHIDComponent.Configuration
{
    /// <summary>
    /// This class maintains the state of the plugin configuration.
    /// </summary>
    /// 
    public class HIDConfig
    {

        /// <summary>
        /// This is the constructor for the HIDConfig.
        /// </summary>
        /// <param name="config"></param>
        public HIDConfig(ref DeviceConfig config)
        {
            // The same DeviceConfig instance is shared by the standard configs and every regex
            // entry, so all reads and writes land in one store.
            m_InternalConfig = config;           

            // Set up standard configs            
            ConnectionStatus = new ConnectionStatusConfig(ref m_InternalConfig);
            PollTimers = new PollSpeedConfig(ref m_InternalConfig);

            // Entries must be filled here; the indexers and EntriesToSave assume the list already
            // holds the default fifty entries.
            LoadDefaultItems(new RegexEntryTemplate());
        }

        /// <summary>
        /// Pull the current plugin configuration as a string list to be stored to disk at a later date.
        /// </summary>
        /// <param name="entryCount"></param>
        /// <returns></returns>
        public List<string> EntriesToSave(uint entryCount)
        {
            // These fixed keys are always saved, whatever entryCount is, ahead of the per-entry
            // keys.
            List<string> temp = new List<string>
            {                
                HIDTemplate.IPAddressKeyTemplate,                
                HIDTemplate.HIDWindowTitleKeyTemplate,  
                HIDTemplate.HIDHotKeyKeyTemplate,
                HIDTemplate.HIDWindowUseHotKeyKeyTemplate,
                HIDTemplate.DNCWindowTitleKeyTemplate,   
                HIDTemplate.DNCHotKeyKeyTemplate,
                HIDTemplate.DNCWindowUseHotKeyKeyTemplate,                    
                HIDTemplate.WatchFolderKeyTemplate,
                HIDTemplate.SelectFolderKeyTemplate,
                HIDTemplate.WatchFolderEnableKeyTemplate,
                HIDTemplate.SelectFolderEnableKeyTemplate
            };

            // Entries
            for (int outer = 0; outer < entryCount; outer++)
                foreach (string entry in Entries[outer].EntriesSaveSlots())
                {
                    // Each entry adds four keys, so entryCount 50 yields 11 + 200 = 211 keys; an
                    // entryCount above Entries.Count throws ArgumentOutOfRangeException.
                    temp.Add(entry);
                }

            // Return the list
            return temp;
        }

        /// <summary>
        /// Load a set of default regular expressions from the master configuration.
        /// </summary>
        /// <param name="keyTemplate">How key entries are formatted.</param>
        /// <param name="entryCount">How many items are in the master configuration.</param>
        private void LoadDefaultItems(RegexEntryTemplate keyTemplate, uint entryCount = 50)
        {
            // With the default of 50, indices 0 to 49 are created, giving keys from "Regex0"
            // through "Regex49".
            for (uint i = 0; i < entryCount; i++)
            {
                Entries.Add(new RegexEntryConfig(ref m_InternalConfig, i, keyTemplate));
            }
        }
        /// <summary>
        /// Holds one RegexEntryConfig per index, in index order, so list position equals each
        /// entry's Index.
        /// </summary>
        public List<RegexEntryConfig> Entries = new List<RegexEntryConfig>();

        /// <summary>
        /// This is the  instance of the base class that's used "behind the scenes" to drive the
        /// loading and saving of the machine configuration file. The user cannot access this 
        /// object directly.
        /// </summary>
        private DeviceConfig m_InternalConfig;
        public ConnectionStatusConfig ConnectionStatus;
        public PollSpeedConfig PollTimers;

        /// <summary>
        /// The uint index is cast to int, so values above int.MaxValue become negative and throw.
        /// </summary>
        public RegexEntryConfig this[uint index]
        {
            get
            {
                return Entries[(int)index];
            }
            set
            {
                // Replacing an entry does not change its Index, so the new object keeps writing to
                // its own keys, not to the slot's.
                Entries[(int)index] = value;
            }
        }

        public RegexEntryConfig this[int index]
        {
            get
            {
                return Entries[index];
            }
            set
            {
                Entries[index] = value;
            }
        }

        public DeviceConfig GetMachineConfig()
        {
            return m_InternalConfig;
        }

        public string HIDWindowTitle
        {
            get { return m_InternalConfig.GetString(HIDTemplate.HIDWindowTitleKeyTemplate, string.Empty); }
            set { m_InternalConfig.SetString(HIDTemplate.HIDWindowTitleKeyTemplate, value); }
        }

        // Raised when HIDWindowUseHotKey or HIDUseWindowTitle is set (one key), so that every binding to either follows (Mono refreshes no other binding on a write).
        public event System.EventHandler HIDWindowUseHotKeyChanged, HIDUseWindowTitleChanged;
        public bool HIDWindowUseHotKey
        {
            // This and HIDUseWindowTitle read the same key with different defaults; when the key
            // is absent, both return true.
            get { return m_InternalConfig.GetBool(HIDTemplate.HIDWindowUseHotKeyKeyTemplate, true); }
            set { m_InternalConfig.SetBool(HIDTemplate.HIDWindowUseHotKeyKeyTemplate, value); HIDWindowUseHotKeyChanged?.Invoke(this, System.EventArgs.Empty); HIDUseWindowTitleChanged?.Invoke(this, System.EventArgs.Empty); }
        }

        public bool HIDUseWindowTitle
        {
            // Stored inverted: setting this true writes false to HIDWindowUseHotKey.
            get { return (!m_InternalConfig.GetBool(HIDTemplate.HIDWindowUseHotKeyKeyTemplate, false)); }
            set { m_InternalConfig.SetBool(HIDTemplate.HIDWindowUseHotKeyKeyTemplate, ! value); HIDWindowUseHotKeyChanged?.Invoke(this, System.EventArgs.Empty); HIDUseWindowTitleChanged?.Invoke(this, System.EventArgs.Empty); }
        }

        public string HIDHotKey
        {
            get { return m_InternalConfig.GetString(HIDTemplate.HIDHotKeyKeyTemplate, "WIN+H"); }
            set { m_InternalConfig.SetString(HIDTemplate.HIDHotKeyKeyTemplate, value); }
        }

        public string DNCWindowTitle
        {
            get { return m_InternalConfig.GetString(HIDTemplate.DNCWindowTitleKeyTemplate, string.Empty); }
            set { m_InternalConfig.SetString(HIDTemplate.DNCWindowTitleKeyTemplate, value); }
        }

        // Raised when DNCWindowUseHotKey or DNCUseWindowTitle is set (one key), so that every binding to either follows (Mono refreshes no other binding on a write).
        public event System.EventHandler DNCWindowUseHotKeyChanged, DNCUseWindowTitleChanged;
        public bool DNCWindowUseHotKey
        {
            // Like the HID pair, an absent key makes both DNCWindowUseHotKey and DNCUseWindowTitle
            // read true.
            get { return m_InternalConfig.GetBool(HIDTemplate.DNCWindowUseHotKeyKeyTemplate, true); }
            set { m_InternalConfig.SetBool(HIDTemplate.DNCWindowUseHotKeyKeyTemplate, value); DNCWindowUseHotKeyChanged?.Invoke(this, System.EventArgs.Empty); DNCUseWindowTitleChanged?.Invoke(this, System.EventArgs.Empty); }
        }

        public bool DNCUseWindowTitle
        {
            // Stored as the inverse of DNCWindowUseHotKey; there is no separate key.
            get { return (!m_InternalConfig.GetBool(HIDTemplate.DNCWindowUseHotKeyKeyTemplate, false)); }
            set { m_InternalConfig.SetBool(HIDTemplate.DNCWindowUseHotKeyKeyTemplate, !value); DNCWindowUseHotKeyChanged?.Invoke(this, System.EventArgs.Empty); DNCUseWindowTitleChanged?.Invoke(this, System.EventArgs.Empty); }
        }

        public string DNCHotKey
        {
            get { return m_InternalConfig.GetString(HIDTemplate.DNCHotKeyKeyTemplate, "WIN+S"); }
            set { m_InternalConfig.SetString(HIDTemplate.DNCHotKeyKeyTemplate, value); }
        }

        public string WatchFolder
        {
            get { return m_InternalConfig.GetString(HIDTemplate.WatchFolderKeyTemplate, string.Empty); }
            set { m_InternalConfig.SetString(HIDTemplate.WatchFolderKeyTemplate, value); }
        }

        public string SelectFolder
        {
            get { return m_InternalConfig.GetString(HIDTemplate.SelectFolderKeyTemplate, string.Empty); }
            set { m_InternalConfig.SetString(HIDTemplate.SelectFolderKeyTemplate, value); }
        }
        // HID > DNC Settings
        // Raised when WatchFolderEnable is set, so that every binding to it follows (Mono refreshes no other binding on a write).
        public event System.EventHandler WatchFolderEnableChanged;
        public bool WatchFolderEnable
        {
            get { return m_InternalConfig.GetBool(HIDTemplate.WatchFolderEnableKeyTemplate, false); }
            set { m_InternalConfig.SetBool(HIDTemplate.WatchFolderEnableKeyTemplate, value); WatchFolderEnableChanged?.Invoke(this, System.EventArgs.Empty); }
        }

        // Raised when SelectFolderEnable is set, so that every binding to it follows (Mono refreshes no other binding on a write).
        public event System.EventHandler SelectFolderEnableChanged;
        public bool SelectFolderEnable
        {
            get { return m_InternalConfig.GetBool(HIDTemplate.SelectFolderEnableKeyTemplate, false); }
            set { m_InternalConfig.SetBool(HIDTemplate.SelectFolderEnableKeyTemplate, value); SelectFolderEnableChanged?.Invoke(this, System.EventArgs.Empty); }
        }
        public string Address
        {
            // Falls back to the loopback address when no address has been saved.
            get { return m_InternalConfig.GetString(HIDTemplate.IPAddressKeyTemplate, "127.0.0.1"); }
            set { m_InternalConfig.SetString(HIDTemplate.IPAddressKeyTemplate, value); }
        }
    }
}
