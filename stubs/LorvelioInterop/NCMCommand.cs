// Stand-in for the mill command interop (Lorvelio.Interop.MCMDAPI): no controller answers.
namespace Lorvelio.Interop.MCMDAPI
{
	public class NCMCommand
	{
		public string GetLastErrorMsg() { return NoController.Message; }
	}
}
