/*
 * Declares two CBase classes, COperatingReport and COperationHistory, whose constructors set
 * m_nSubSystem to 1 and dispose the object if that step fails. It also declares COperation, a
 * plain record of date, time and data strings.
 */
namespace Lorvelio.CMDATAPI.DataAPI.MacMan
{
	public class COperatingReport : CBase
	{
		public COperatingReport() : base("014", "COperatingReport")
		{
			bool blnSucceeded = false;
			checked
			{
				try
				{
					this.m_nSubSystem = 1;
					blnSucceeded = true;
				}
				finally
				{
					if (!blnSucceeded)
					{
						base.Dispose(true);
					}
				}
			}
		}
	}

	/// <summary>
	/// COperation holds its three strings exactly as set, with no parsing.
	/// </summary>
	public class COperation
	{
		public COperation()
		{
		}

		public string Date
		{
			get
			{
				return this.m_strDate;
			}
			set
			{
				this.m_strDate = value;
			}
		}

		public string Time
		{
			get
			{
				return this.m_strTime;
			}
			set
			{
				this.m_strTime = value;
			}
		}

		public string Data
		{
			get
			{
				return this.m_strData;
			}
			set
			{
				this.m_strData = value;
			}
		}

		private string m_strDate;

		private string m_strTime;

		private string m_strData;
	}

	public class COperationHistory : CBase
	{
		public COperationHistory() : base("016", "COperationHistory")
		{
			bool blnSucceeded = false;
			checked
			{
				try
				{
					this.m_nSubSystem = 1;
					blnSucceeded = true;
				}
				finally
				{
					if (!blnSucceeded)
					{
						base.Dispose(true);
					}
				}
			}
		}
	}
}
