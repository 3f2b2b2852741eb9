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

		/// <summary>
		/// Maps mm to 0 and inch to 1; any other value goes to ThrowNE, with the method name and
		/// arguments as the source.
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
					text3 += string.Format("{0}{1}", strSource, text2);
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

		/// <summary>
		/// Each axis takes a block of 256 codes. For example, axis value 2 with compensation 5
		/// gives 256*2+5 = 517. Axes outside X to Z throw NotSupportedException, and the message
		/// shows the compensation value.
		/// </summary>
		private int GetToolCompensationIndex(ToolCompensationEnum enValue, AxisIndexEnum enAxis)
		{
			int result;
			checked
			{
				int num;
				if (enAxis >= AxisIndexEnum.X_Axis && enAxis <= AxisIndexEnum.Z_Axis)
				{
					num = 256 * (int)enAxis + (int)enValue;
				}
				else
				{
					num = (int)enValue;
					throw new NotSupportedException(string.Format("Invalid Tool compensation index - {0}", num.ToString()));
				}
				result = num;
			}
			return result;
		}

		private void CheckConversionToolNumber(int intToolNo, string strSource)
		{
			int num = intToolNo;
			string str;
			if (num <= 0)
			{
				int num2 = intToolNo;
				str = string.Format("Invalid tool number - {0}", num2.ToString());
				this.ThrowAE(strSource, str);
			}
		}

		/// <summary>
		/// Maps AllTools to 2, RegisteredTools to 3 and AttachedTools to 4. Any other value returns
		/// -1, which the caller must reject.
		/// </summary>
		private int GetToolListType(ToolListTypeEnum enToolListType)
		{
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
