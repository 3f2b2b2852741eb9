/*
 * Holds tool limit fields and helpers for tool calls. SetDataUnit records mm or inch in the
 * inherited m_intDataUnit while holding the object's monitor. The private helpers build a
 * compensation index, reject bad tool numbers and map list types to controller codes.
 */
using System;
using System.Runtime.CompilerServices;
using System.Threading;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CTools : CBase
	{
		private bool m_blnToolWearSpec;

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
					// The method name and arguments are appended once and then used as both the
					// error source and the log text.
					strFullMethodName += string.Format("{0}{1}", strSource, strParam);
					if (enDataUnit != DataUnitEnum.Unit_mm)
					{
						if (enDataUnit != DataUnitEnum.Unit_Inch)
						{
							string strErrorMessage = string.Format("{0}", "Invalid Data Unit");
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
					Monitor.Exit(this.MonitorObject);
				}
			}
		}

		private int GetToolCompensationIndex(ToolCompensationEnum enValue, AxisIndexEnum enAxis)
		{
			checked
			{
				int intIndex;
				if (enAxis >= AxisIndexEnum.X_Axis && enAxis <= AxisIndexEnum.Z_Axis)
				{
					// Each axis owns a block of 256 indexes: an axis with enum value 1 and an
					// enValue of 3 give 256 + 3 = 259. The checked context raises
					// OverflowException if the sum overflows.
					intIndex = 256 * (int)enAxis + (int)enValue;
				}
				else
				{
					intIndex = (int)enValue;
					// Outside X_Axis to Z_Axis the exception reports the compensation value, not
					// the axis.
					throw new NotSupportedException(string.Format("Invalid Tool compensation index - {0}", intIndex.ToString()));
				}
				return intIndex;
			}
		}

		private void CheckConversionToolNumber(int intToolNo, string strSource)
		{
			// Zero and negative numbers fail; no upper bound is checked here.
			if (intToolNo <= 0)
			{
				string strErrorMessage = string.Format("Invalid tool number - {0}", intToolNo.ToString());
				this.ThrowAE(strSource, strErrorMessage);
			}
		}

		private int GetToolListType(ToolListTypeEnum enToolListType)
		{
			// An unmatched list type keeps -1. AllTools maps to 2, RegisteredTools to 3 and
			// AttachedTools to 4.
			int result = -1;
			switch (enToolListType)
			{
			case ToolListTypeEnum.AllTools:
				result = 2;
				break;
			case ToolListTypeEnum.RegisteredTools:
				result = 3;
				break;
			default:
				if (enToolListType == ToolListTypeEnum.AttachedTools)
				{
					result = 4;
				}
				break;
			}
			return result;
		}
	}
}
