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
			return this.GetSpindleValue("GetActualSpindlerate", 3001);
		}

		public int GetCommandSpindlerate()
		{
			return this.GetSpindleValue("GetCommandSpindlerate", 3002);
		}

		/// <summary>
		/// Override in percent.
		/// </summary>
		public int GetSpindlerateOverride()
		{
			return this.GetSpindleValue("GetSpindlerateOverride", 3003);
		}

		/// <summary>
		/// Load in percent.
		/// </summary>
		public int GetSpindleLoad()
		{
			return this.GetSpindleValue("GetSpindleLoad", 3004);
		}

		private int GetSpindleValue(string strSource, int intDataId)
		{
			return this.GetData(strSource, "() - ", strMessage =>
			{
				int intValue = 0;
				this.CheckErrorCode(CBase.m_objApi.GetInt(intDataId, 0, 0, ref intValue, this.m_nSubSystem), strMessage);
				return intValue;
			});
		}
	}
}
