/*
 * Builds a list of threshold entries for one request type, numbered from 1, that all read and
 * write the same DeviceConfig.
 */
using System.Collections.Generic;
using Predator.CNCService.Plugins;

namespace ModBusComponent.Configuration
{
    /// <summary>
    /// Holds the list of threshold entries for one request type.
    /// </summary>
    public class ThresholdEntryConfig
    {
        private DeviceConfig m_InternalConfig;
        private RequestType m_RequestType;

        public List<ModBusThresholdEntryConfig> Entries = new List<ModBusThresholdEntryConfig>();

        public ThresholdEntryConfig(ref DeviceConfig config, RequestType requestType, uint entryCount)
        {
            m_InternalConfig = config;
            m_RequestType = requestType;
            LoadDefaultItems(entryCount);
        }

        private void LoadDefaultItems(uint entryCount = 50)
        {
            // Indexes run 1 through entryCount, so 0 leaves the list empty and 3 creates entries
            // 1, 2 and 3.
            for (uint index = 1; index <= entryCount; index++)
            {
                Entries.Add(new ModBusThresholdEntryConfig(ref m_InternalConfig, m_RequestType, index));
            }
        }

        public ModBusThresholdEntryConfig this[uint index]
        {
            // Zero-based over the list: this[0] returns the entry whose Index is 1.
            get { return Entries[(int)index]; }
            // A replacing entry keeps its own Index and request type, so the slot does not decide
            // its keys.
            set { Entries[(int)index] = value; }
        }
    }
}
