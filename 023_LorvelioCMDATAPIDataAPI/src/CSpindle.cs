namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CSpindle : CBase
	{
		/// <summary>
		/// Only sets the class identifiers in CBase.
		/// </summary>
		public CSpindle() : base("019", "CSpindle")
		{
		}
	}
}
