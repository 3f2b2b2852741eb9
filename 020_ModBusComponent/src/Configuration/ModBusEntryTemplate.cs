/*
 * Key formats for entry settings: {0} takes the request-type text and {1} the entry index, so
 * index 7 yields the type text plus Address7.
 */
namespace ModBusComponent.Configuration
{
	public static class ModBusEntryTemplate
	{
		public static readonly string EnabledKeyTemplate = "{0}Enabled{1}";
		public static readonly string AddressKeyTemplate = "{0}Address{1}";
		public static readonly string ReadStyleKeyTemplate = "{0}ReadType{1}";
		public static readonly string StartKeyTemplate = "{0}Start{1}";
		public static readonly string EndKeyTemplate = "{0}End{1}";
	}
}
