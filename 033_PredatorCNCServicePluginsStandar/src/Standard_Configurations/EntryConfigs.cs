using System.Collections.Generic;
using Predator.CNCService.Plugins.Standard_Configurations.Templates;

namespace Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs
{
    /// <summary>One tag entry; each property formats its key from the template and Index and goes to the device configuration.</summary>
    public class TagEntryConfig : KeyedConfig
    {
        private readonly TagTemplate m_Template;

        public TagEntryConfig(ref DeviceConfig config, uint index, TagTemplate template)
            : base(config)
        {
            Index = index;
            m_Template = template;
        }

        public uint Index { get; private set; }

        public bool Enabled { get { return GetBool(Key(m_Template.EnabledKeyTemplate)); } set { SetBool(Key(m_Template.EnabledKeyTemplate), value); } }
        public string Tag { get { return GetString(Key(m_Template.TagKeyTemplate)); } set { SetString(Key(m_Template.TagKeyTemplate), value); } }
        /// <summary>The value that starts the entry's state; empty: every new value does.</summary>
        public string Value { get { return GetString(Key(m_Template.ValueKeyTemplate)); } set { SetString(Key(m_Template.ValueKeyTemplate), value); } }
        /// <summary>Text sent when the tag reads empty.</summary>
        public string EmptyValue { get { return GetString(Key(m_Template.EmptyValueKeyTemplate)); } set { SetString(Key(m_Template.EmptyValueKeyTemplate), value); } }
        public string Start { get { return GetString(Key(m_Template.StartKeyTemplate)); } set { SetString(Key(m_Template.StartKeyTemplate), value); } }
        public string End { get { return GetString(Key(m_Template.EndKeyTemplate)); } set { SetString(Key(m_Template.EndKeyTemplate), value); } }

        private string Key(string template)
        {
            return string.Format(template, Index);
        }
    }

    /// <summary>One threshold tag entry, keys formatted from the template and Index.</summary>
    public class ThresholdTagEntryConfig : KeyedConfig
    {
        private readonly ThresholdTagTemplate m_Template;

        public ThresholdTagEntryConfig(ref DeviceConfig config, uint index, ThresholdTagTemplate template)
            : base(config)
        {
            Index = index;
            m_Template = template;
        }

        public uint Index { get; private set; }

        public bool Enabled { get { return GetBool(Key(m_Template.ThresholdEnableKeyTemplate)); } set { SetBool(Key(m_Template.ThresholdEnableKeyTemplate), value); } }
        public string Tag { get { return GetString(Key(m_Template.ThresholdTagKeyTemplate)); } set { SetString(Key(m_Template.ThresholdTagKeyTemplate), value); } }
        public string Output { get { return GetString(Key(m_Template.ThresholdOutputKeyTemplate)); } set { SetString(Key(m_Template.ThresholdOutputKeyTemplate), value); } }
        /// <summary>Change, in percent of the last value sent, that sends the output again (0 to 100).</summary>
        public uint ThresholdDelta { get { return GetUInt(Key(m_Template.ThresholdDeltaPercentKeyTemplate), 0, 100); } set { SetUInt(Key(m_Template.ThresholdDeltaPercentKeyTemplate), value); } }

        private string Key(string template)
        {
            return string.Format(template, Index);
        }
    }
}
