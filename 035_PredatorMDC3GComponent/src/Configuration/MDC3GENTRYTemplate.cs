using System;
using System.Linq;
using System.Text;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.ExtensionMethods;

namespace PredatorMDC3GComponent.Configuration
{
    /// <summary>
    /// Key templates shared by the input coil and entry settings; each takes the index as its first
    /// format argument.
    /// </summary>
    public static class MDC3GEntryTemplate
    {
        /// <summary>
        /// The template text for the configuration key used to store the entry enabled boolean value.
        /// May be used with string.Format methods.
        /// </summary>
        public static readonly string EnabledKeyTemplate = "InputCoilEnabled{0}";
        /// <summary>
        /// The template text for the configuration key used to store the entry start piece of data.
        /// May be used with string.Format methods.
        /// </summary>
        public static readonly string StartKeyTemplate = "InputCoilStart{0}";
        /// <summary>
        /// The template text for the configuration key used to store the entry end piece of data.
        /// May be used with string.Format methods.
        /// </summary>
        public static readonly string EndKeyTemplate = "InputCoilEnd{0}";
    }


    /// <summary>
    /// This class defines the configuration for each entry of the MDC3G protocol.
    /// </summary>
    public class MDC3GEntryConfig
    {
        /// <summary>
        /// A reference to the device configuration.
        /// </summary>
        private DeviceConfig m_InternalConfig;
        /// <summary>
        /// Stays empty in the shown code; it is passed after Index, so the templates' {0}
        /// receives the index and this text is unused.
        /// </summary>
        private string m_TypeText = string.Empty;

        /// <summary>
        /// Gets or sets the index of this entry.
        /// </summary>
        public uint Index { get; set; }

        /// <summary>
        /// Gets or sets the status for this entry.
        /// If true, the entry is enabled and the plugin will read from the cell. Otherwise is not.
        /// </summary>
        public bool Enabled
        {
            // Because {0} takes the index, every entry formats to its own key, so each
            // entry has its own enabled value.
            get
            { return m_InternalConfig.GetBool(string.Format(MDC3GEntryTemplate.EnabledKeyTemplate, Index, m_TypeText), false); }
            set { m_InternalConfig.SetBool(string.Format(MDC3GEntryTemplate.EnabledKeyTemplate, Index, m_TypeText), value); }
        }

        /// <summary>
        /// Gets or sets the start position for this entry.
        /// </summary>
        public string Start
        {
            // As with Enabled, every entry reads and writes its own start key, one per
            // index.
            get { return m_InternalConfig.GetString(string.Format(MDC3GEntryTemplate.StartKeyTemplate, Index, m_TypeText), string.Empty); }
            set { m_InternalConfig.SetString(string.Format(MDC3GEntryTemplate.StartKeyTemplate, Index, m_TypeText), value); }
        }

        /// <summary>
        /// Gets or sets the end position for this entry.
        /// </summary>
        public string End
        {
            // As with Start, each entry has its own end key.
            get { return m_InternalConfig.GetString(string.Format(MDC3GEntryTemplate.EndKeyTemplate, Index, m_TypeText), string.Empty); }
            set { m_InternalConfig.SetString(string.Format(MDC3GEntryTemplate.EndKeyTemplate, Index, m_TypeText), value); }
        }

        /// <summary>
        /// Creates a new instance.
        /// </summary>
        /// <param name="config"></param>
        /// <param name="index"></param>
        public MDC3GEntryConfig(ref DeviceConfig config, uint index)
        {
            // The configuration reference is shared, so changes land directly in the device
            // settings.
            m_InternalConfig = config;
            Index = index;
        }

    }

}
