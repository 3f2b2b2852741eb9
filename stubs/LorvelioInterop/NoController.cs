// Stand-in for the controller behind the Lorvelio interop libraries: there is no controller on this
// machine, so every call returns this error code and text.
namespace Lorvelio.Interop
{
	public static class NoController
	{
		public const short Code = 1;
		public const string Message = "No controller is connected to this machine";
	}
}
