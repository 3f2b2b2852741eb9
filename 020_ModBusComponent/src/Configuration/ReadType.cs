/*
 * Decode styles an entry can be set to. They are stored as text, with Word as the fallback.
 */
namespace ModBusComponent.Configuration
{
	public enum ReadType
	{
		C_String_HL,
		C_String_LH,
		Double_HL,
		Float_HL,
		Float_HL_Reverse,
		Double_LH,
		Float_LH,
		Float_LH_Reverse,
		High_Byte,
		Low_Byte,
		Word,
		Double_Word,
	}
}
