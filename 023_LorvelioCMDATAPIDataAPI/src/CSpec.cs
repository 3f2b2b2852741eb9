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

		public string GetMachineName()
		{
			return this.GetSpecText("GetMachineName", 6001);
		}

		public string GetMachineSerialNumber()
		{
			return this.GetSpecText("GetMachineSerialNumber", 6002);
		}

		private string GetSpecText(string strSource, int intDataId)
		{
			return this.GetData(strSource, "() - ", strMessage =>
			{
				string strValue = "";
				this.CheckErrorCode(CBase.m_objApi.GetByString(intDataId, 0, 0, 0, ref strValue, this.m_nSubSystem), strMessage);
				return strValue.Trim();
			});
		}
	}
}
