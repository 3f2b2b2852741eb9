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

		/// <summary>
		/// Spindle speed in min-1.
		/// </summary>
		public int GetActualSpindlerate()
		{
			return this.GetIntData("GetActualSpindlerate", 3001);
		}

		public int GetCommandSpindlerate()
		{
			return this.GetIntData("GetCommandSpindlerate", 3002);
		}

		/// <summary>
		/// Override in percent.
		/// </summary>
		public int GetSpindlerateOverride()
		{
			return this.GetIntData("GetSpindlerateOverride", 3003);
		}

		/// <summary>
		/// Load in percent.
		/// </summary>
		public int GetSpindleLoad()
		{
			return this.GetIntData("GetSpindleLoad", 3004);
		}
	}
}
