/*
 * Request kinds whose settings text prefixes every entry key for that kind.
 */
namespace ModBusComponent.Configuration
{
	public enum RequestType
	{
		HoldingRegister,
		InputRegister,
		Input,
		Coil,
	}
}
