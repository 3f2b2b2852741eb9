/*
 * Exposes one numbered entry's settings as typed properties that read and write the device config
 * on every access, keeping no values of their own. Each property builds its key from a
 * ModBusEntryTemplate format, the request-type text and Index. The constructor sets both of these
 * before any property can be used.
 */
using Predator.CNCService.Plugins;
using System;
using System.Text;

namespace ModBusComponent.Configuration
{
	public class ModBusEntryConfig
	{
		private DeviceConfig m_InternalConfig;
		private string m_TypeText = string.Empty;
		/// <summary>
		/// Index fills the {1} slot of every key, so changing it points every property at another
		/// entry's settings.
		/// </summary>
		public uint Index { get; set; }
		/// <summary>
		/// The stored text, or Word's text as the fallback, is parsed and then turned back into
		/// text. Any spelling that Parse accepts therefore comes back in ToString's form, not as
		/// the raw stored string.
		/// </summary>
		public string ReadTypeAsString
		{
			get
			{
				string key = string.Format(ModBusEntryTemplate.ReadStyleKeyTemplate, m_TypeText, Index);
				string defaultValue = ModBusComponent.Configuration.ReadTypeExt.ToString(ReadType.Word);
				string read_type = m_InternalConfig.GetString(key, defaultValue);

				string value = ModBusComponent.Configuration.ReadTypeExt.ToString(ModBusComponent.Configuration.ReadTypeExt.Parse(read_type));
				return value;
			}
			set
			{
				string key = string.Format(ModBusEntryTemplate.ReadStyleKeyTemplate, m_TypeText, Index);
				// The setter normalizes the same way before storing, so ReadTypeAsString and
				// ReadType always write the same form.
				string defaultValue = ModBusComponent.Configuration.ReadTypeExt.ToString(ModBusComponent.Configuration.ReadTypeExt.Parse(value));
				m_InternalConfig.SetString(key, defaultValue);
			}
		}

		public ReadType ReadType 
		{
			get
			{
				string key = string.Format(ModBusEntryTemplate.ReadStyleKeyTemplate, m_TypeText, Index);
				string defaultValue = ModBusComponent.Configuration.ReadTypeExt.ToString(ReadType.Word);
				string read_type = m_InternalConfig.GetString(key, defaultValue);
				
				return ModBusComponent.Configuration.ReadTypeExt.Parse(read_type);
			}
			set
			{
				string key = string.Format(ModBusEntryTemplate.ReadStyleKeyTemplate, m_TypeText, Index);
				m_InternalConfig.SetString(key, ModBusComponent.Configuration.ReadTypeExt.ToString(value));
			}
		}
		// Raised when Enabled is set, so that every binding to it follows (Mono refreshes no other binding on a write).
		public event EventHandler EnabledChanged;
		/// <summary>
		/// Reads false when nothing is stored. The setter raises EnabledChanged on every write,
		/// even when the value does not change.
		/// </summary>
		public bool Enabled
		{
			get { return m_InternalConfig.GetBool(string.Format(ModBusEntryTemplate.EnabledKeyTemplate, m_TypeText,Index), false); }
			set { m_InternalConfig.SetBool(string.Format(ModBusEntryTemplate.EnabledKeyTemplate, m_TypeText, Index), value); EnabledChanged?.Invoke(this, EventArgs.Empty); }
		}

		public uint Address
		{
			get { return m_InternalConfig.GetUInt(string.Format(ModBusEntryTemplate.AddressKeyTemplate,m_TypeText, Index), 0, 0, 99999); }
			set { m_InternalConfig.SetUInt(string.Format(ModBusEntryTemplate.AddressKeyTemplate, m_TypeText, Index), value); }
		}
		public string Start
		{
			get { return m_InternalConfig.GetString(string.Format(ModBusEntryTemplate.StartKeyTemplate, m_TypeText, Index), string.Empty); }
			set { m_InternalConfig.SetString(string.Format(ModBusEntryTemplate.StartKeyTemplate, m_TypeText, Index), value); }
		}
		public string End
		{
			get { return m_InternalConfig.GetString(string.Format(ModBusEntryTemplate.EndKeyTemplate, m_TypeText, Index), string.Empty); }
			set { m_InternalConfig.SetString(string.Format(ModBusEntryTemplate.EndKeyTemplate, m_TypeText, Index), value); }
		}
		public ModBusEntryConfig(ref DeviceConfig config, RequestType requestType, uint index)
		{
			m_InternalConfig = config;
			Index = index;

			// Every key of this entry starts with this text. For example, Enabled at index 3 is
			// stored under the type text followed by Enabled3.
			m_TypeText = requestType.ToSettingsFriendlyString();
		}
	}
}
