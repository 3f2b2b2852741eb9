using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CSpec : CBase
	{
		public CSpec() : base("018", "CSpec")
		{
		}

		/// <summary>
		/// Exposes the base GetControlType through a public member.
		/// </summary>
		public ControlTypeEnum GetControlType()
		{
			return base.GetControlType();
		}
	}
}
