/*
 * Holds tool offset, wear and life limit fields and lets callers set the inherited m_intDataUnit
 * while holding the object's monitor. It hands any exception to AllExceptionHandler and logs at
 * logSet in finally.
 */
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
		/// Maps mm to 0 and inch to 1. Here strFullMethodName is assigned rather than appended, so it holds
		/// only the method name and its arguments.
		/// </summary>
		public void SetDataUnit(DataUnitEnum enDataUnit)
		{
			Monitor.Enter(this.MonitorObject);
			bool blnException = false;
			string strParam = "";
			string strFullMethodName = "";
			string strSource = "SetDataUnit";
			checked
			{
				try
				{
					strParam = strParam + "(" + string.Format("enDataUnit {0}", Enum.GetName(typeof(DataUnitEnum), enDataUnit));
					strParam += ")";
					strFullMethodName = string.Format("{0}{1}", strSource, strParam);
					if (enDataUnit != DataUnitEnum.Unit_mm)
					{
						if (enDataUnit != DataUnitEnum.Unit_Inch)
						{
							string strErrorMessage = string.Format("{0}", "Invalid Data Unit");
							// Enum.GetName returns null for an undefined value and string.Format
							// prints null as empty, so such a call names its source
							// "SetDataUnit(enDataUnit )".
							this.ThrowNE(strFullMethodName, strErrorMessage);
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
					blnException = true;
					this.AllExceptionHandler(strSource, strParam, ex);
				}
				finally
				{
					this.LogMessage(strSource, strParam, strFullMethodName, LoggingLevelEnum.logSet, blnException);
					// The monitor is released in finally, so the lock is freed even when the unit
					// is refused.
					Monitor.Exit(this.MonitorObject);
				}
			}
		}
	}
}
