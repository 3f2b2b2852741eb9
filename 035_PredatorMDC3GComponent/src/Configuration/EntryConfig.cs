using Predator.CNCService.Plugins;
using System;
using System.Collections.Generic;
using System.Text;

namespace PredatorMDC3GComponent.Configuration
{
    /// <summary>
    /// This class defines all the configuration values that will be handled on the Entries tab page.
    /// </summary>
    public class EntryConfig
    {
        /// <summary>
        /// A reference to the internal configuration.
        /// </summary>
        private DeviceConfig m_InternalConfig;

        /// <summary>
        /// Holds all entries of the device with their respective index.
        /// </summary>
        public List<MDC3GEntryConfig> Entries = new List<MDC3GEntryConfig>();

        /// <summary>
        /// Creates a new instance.
        /// </summary>
        /// <param name="config"></param>
        /// <param name="entryCount"></param>
        public EntryConfig(ref DeviceConfig config, uint entryCount)
        {
            // The reference is shared with the caller, so every entry reads and writes the same
            // device configuration rather than a copy of its values.
            m_InternalConfig = config;
            LoadDefaultItems(entryCount);
        }


        /// <summary>
        /// Populates the entries collection with the default items.
        /// </summary>
        /// <param name="entryCount"></param>
        private void LoadDefaultItems(uint entryCount = 50)
        {
            // Entries are numbered from 1 to entryCount inclusive, so a count of zero leaves the
            // list empty.
            for (uint i = 1; i <= entryCount; i++)
                Entries.Add(new MDC3GEntryConfig(ref m_InternalConfig, i));
        }


        /// <summary>
        /// Indexer property that gets an entry by its position in the collection.
        /// </summary>
        /// <param name="index"></param>
        /// <returns></returns>
        public MDC3GEntryConfig this[uint index]
        {
            // The indexer is zero-based over the list while entry indexes start at 1, so this[0]
            // returns the entry with Index 1; an index equal to the count throws.
            get { return Entries[(int)index]; }
            set { Entries[(int)index] = value; }
        }
    }

    /// <summary>
    /// One input coil whose enabled flag and start and end values live in the device configuration
    /// under keys built from its index.
    /// </summary>
    public class InputCoilConfiguration
    {
        private DeviceConfig m_InternalConfig;

        public InputCoilConfiguration(ref DeviceConfig config, uint index)
        {
            m_InternalConfig = config;
            Index = index;
        }

        public uint Index { get; set; }

        // Raised when Enabled is set, so that every binding to it follows (Mono refreshes no other binding on a write).
        public event EventHandler EnabledChanged;
        public bool Enabled
        {
            // Each call formats the key from the current Index, so changing Index points the
            // property at a different stored value.
            get { return m_InternalConfig.GetBool(string.Format(MDC3GEntryTemplate.EnabledKeyTemplate, Index), false); }
            set { m_InternalConfig.SetBool(string.Format(MDC3GEntryTemplate.EnabledKeyTemplate, Index), value); EnabledChanged?.Invoke(this, EventArgs.Empty); }
        }

        public string Start
        {
            // A missing key reads as an empty string.
            get { return m_InternalConfig.GetString(string.Format(MDC3GEntryTemplate.StartKeyTemplate, Index), string.Empty); }
            set { m_InternalConfig.SetString(string.Format(MDC3GEntryTemplate.StartKeyTemplate, Index), value); }
        }

        public string End
        {
            get { return m_InternalConfig.GetString(string.Format(MDC3GEntryTemplate.EndKeyTemplate, Index), string.Empty); }
            set { m_InternalConfig.SetString(string.Format(MDC3GEntryTemplate.EndKeyTemplate, Index), value); }
        }
    }
}
