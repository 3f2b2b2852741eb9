/*
 * Reads machine specification data: GetControlType forwards to CBase, and the name and serial
 * number come from text data ids 6001 and 6002.
 */
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CSpec : CBase
	{
		public CSpec() : base("018", "CSpec")
		{
		}

		public ControlTypeEnum GetControlType()
		{
			return base.GetControlType();
		}

		public string GetMachineName()
		{
			return this.GetTextData("GetMachineName", 6001);
		}

		public string GetMachineSerialNumber()
		{
			return this.GetTextData("GetMachineSerialNumber", 6002);
		}
	}
}
