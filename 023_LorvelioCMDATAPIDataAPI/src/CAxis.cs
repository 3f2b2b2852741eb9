/*
 * Reads axis feed data from the controller and sets the unit used for lengths. SetDataUnit records
 * mm or inch in the inherited m_intDataUnit while holding the object's monitor. GetFeedrate serves
 * both the actual and the command feedrate getters and scales the raw integer through MicronToMM
 * and ConvertUnitToInch. Each getter runs through GetData, which takes the source name and
 * argument text and hands a message string to the lambda for CheckErrorCode and the throw helpers.
 */
using System;
using System.Runtime.CompilerServices;
using System.Threading;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CAxis : CBase
	{
		public CAxis() : base("004", "CAxi")
		{
		}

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
					// Unit_mm stores 0 and Unit_Inch stores 1. A value that is neither reaches
					// ThrowNE, and any exception from it is passed to AllExceptionHandler.
					if (enDataUnit != DataUnitEnum.Unit_mm)
					{
						if (enDataUnit != DataUnitEnum.Unit_Inch)
						{
							string strErrorMessage = string.Format("{0}", "Invalid Data Unit");
							// The error source passed here is the empty strFullMethodName, so the thrown error
							// carries no method name.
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
					// Logging and the monitor release sit in finally, so they run whether the unit
					// was stored or an error was handled.
					this.LogMessage(strSource, strParam, strFullMethodName, LoggingLevelEnum.logSet, blnException);
					Monitor.Exit(this.MonitorObject);
				}
			}
		}

		public FeedrateTypeEnum GetFeedrateType()
		{
			return this.GetData("GetFeedrateType", "() - ", strMessage =>
			{
				sbyte nValue = 0;
				this.CheckErrorCode(CBase.m_objApi.GetByte(3101, 0, 0, ref nValue, this.m_nSubSystem), strMessage);
				return this.ToState(nValue, FeedrateTypeEnum.PerMinute, FeedrateTypeEnum.PerRevolution, strMessage);
			});
		}

		/// <summary>
		/// Feedrate in mm (or inch, after SetDataUnit) per minute or per revolution.
		/// </summary>
		public double GetActualFeedrate(FeedrateTypeEnum enFeedrateType)
		{
			// The feedrate type's enum value becomes the index into data id 3102.
			return this.GetFeedrate("GetActualFeedrate", 3102, (short)enFeedrateType);
		}

		public double GetCommandFeedrate(CommandFeedrateOrderEnum enOrder)
		{
			return this.GetFeedrate("GetCommandFeedrate", 3103, (short)enOrder);
		}

		private double GetFeedrate(string strSource, int intDataId, short nIndex)
		{
			return this.GetData(strSource, string.Format("(nIndex {0}) - ", nIndex), strMessage =>
			{
				int intValue = 0;
				this.CheckErrorCode(CBase.m_objApi.GetInt(intDataId, nIndex, 0, ref intValue, this.m_nSubSystem), strMessage);
				// The controller integer goes through MicronToMM first and then ConvertUnitToInch,
				// so the unit stored by SetDataUnit sets the scale of the result.
				return this.ConvertUnitToInch(this.MicronToMM(intValue));
			});
		}

		/// <summary>
		/// Override in percent.
		/// </summary>
		public int GetFeedrateOverride()
		{
			return this.GetIntData("GetFeedrateOverride", 3104);
		}

		/// <summary>
		/// True while the slide hold bit of NC status address 19 is on.
		/// </summary>
		public bool GetFeedHold()
		{
			return this.GetData("GetFeedHold", "() - ", strMessage =>
			{
				sbyte nValue = 0;
				this.CheckErrorCode(CBase.m_objApi.GetBit(19, 0, (short)NCStatusEnum.SlideHold, ref nValue, this.m_nSubSystem), strMessage);
				return this.ToState(nValue, false, true, strMessage);
			});
		}
	}
}
