using System;
using System.Runtime.CompilerServices;
using System.Threading;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CAxis : CBase
	{
		/// <summary>
		/// The two strings passed to the base constructor identify this class to CBase.
		/// </summary>
		public CAxis() : base("004", "CAxi")
		{
		}

		/// <summary>
		/// Unit_mm stores 0 and Unit_Inch stores 1 in m_intDataUnit; any other value goes to
		/// ThrowNE before the field is touched.
		/// </summary>
		public void SetDataUnit(DataUnitEnum enDataUnit)
		{
			Monitor.Enter(this.MonitorObject);
			bool flag = false;
			string text = "";
			string text2 = text;
			string text3 = text;
			string strSource = "SetDataUnit";
			checked
			{
				try
				{
					text2 = text2 + "(" + string.Format("enDataUnit {0}", Enum.GetName(typeof(DataUnitEnum), enDataUnit));
					text2 += ")";
					DataUnitEnum dataUnitEnum = enDataUnit;
					if (dataUnitEnum != DataUnitEnum.Unit_mm)
					{
						if (dataUnitEnum != DataUnitEnum.Unit_Inch)
						{
							string strErrorMessage = string.Format("{0}", "Invalid Data Unit");
							// The error source passed here is the empty text3, so the thrown error
							// carries no method name.
							this.ThrowNE(text3, strErrorMessage);
						}
						this.m_intDataUnit = 1;
					}
					else
					{
						this.m_intDataUnit = 0;
					}
				}
				catch (Exception ex)
				{
					flag = true;
					this.AllExceptionHandler(strSource, text2, ex);
				}
				finally
				{
					// Runs on success and on failure, and the monitor is released only after
					// logging.
					this.LogMessage(strSource, text2, text3, LoggingLevelEnum.logSet, flag);
					Monitor.Exit(this.MonitorObject);
				}
			}
		}
	}
}
