using System;
using System.Runtime.CompilerServices;
using System.Threading;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CTools2 : CBase
	{
		private int m_intMaxToolNumber;

		private int m_intMaxToolPotNumber;

		private int m_intMaxToolGroupNumber;

		private double m_dblMaxToolOffsetValue;

		private double m_dblMinToolOffsetValue;

		private double m_dblMaxToolWearOffsetValue;

		private double m_dblMinToolWearOffsetValue;

		private int m_intMaxToolLife;

		private int m_intMinToolLife;

		private int m_intMaxToolLifeRemaining;

		private int m_intMinToolLifeRemaining;

		/// <summary>
		/// Maps mm to 0 and inch to 1. Here text3 is assigned rather than appended, so it holds
		/// only the method name and its arguments.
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
					text3 = string.Format("{0}{1}", strSource, text2);
					DataUnitEnum dataUnitEnum = enDataUnit;
					if (dataUnitEnum != DataUnitEnum.Unit_mm)
					{
						if (dataUnitEnum != DataUnitEnum.Unit_Inch)
						{
							string strErrorMessage = string.Format("{0}", "Invalid Data Unit");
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
					this.LogMessage(strSource, text2, text3, LoggingLevelEnum.logSet, flag);
					Monitor.Exit(this.MonitorObject);
				}
			}
		}
	}
}
