using System.Collections.Generic;
using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;
using Predator.CNCService.Plugins.Standard_Configurations.Templates;

namespace Predator.CNCService.Plugins.Standard_Configurations
{
    /// <summary>
    /// A fixed number of tag entries (a query or path, the value to match, and the texts to send), numbered
    /// from 0, all reading and writing the same device configuration.
    /// </summary>
    public class TagConfig
    {
        public List<TagEntryConfig> Entries = new List<TagEntryConfig>();

        public TagConfig(ref DeviceConfig config, TagTemplate keyTemplate, uint entryCount)
        {
            for (uint i = 0; i < entryCount; i++)
            {
                Entries.Add(new TagEntryConfig(ref config, i, keyTemplate));
            }
        }

        public TagEntryConfig this[uint index]
        {
            get { return Entries[(int)index]; }
        }
    }

    /// <summary>
    /// A fixed number of threshold entries (a numeric query or path, the text to send and the change in percent
    /// that makes it send), numbered from 0.
    /// </summary>
    public class ThresholdTagConfig
    {
        public List<ThresholdTagEntryConfig> Entries = new List<ThresholdTagEntryConfig>();

        public ThresholdTagConfig(ref DeviceConfig config, ThresholdTagTemplate keyTemplate, uint entryCount)
        {
            for (uint i = 0; i < entryCount; i++)
            {
                Entries.Add(new ThresholdTagEntryConfig(ref config, i, keyTemplate));
            }
        }

        public ThresholdTagEntryConfig this[uint index]
        {
            get { return Entries[(int)index]; }
        }
    }
}
