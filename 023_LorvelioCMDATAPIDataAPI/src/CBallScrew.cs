/*
 * Holds the PEC limits for a ball screw and checks values against them. The constructor fixes
 * every limit once. SetDataUnit records mm or inch in the inherited m_intDataUnit, and
 * ValidatePECData compares a value with the PEC data range. Both methods take the object's
 * monitor, pass any exception to AllExceptionHandler and log in finally.
 */
using System;
using System.Runtime.CompilerServices;
using System.Threading;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CBallScrew : CBase
	{
		private int m_intMaxPECPoint;

		private int m_intMaxPECData;

		private int m_intMinPECData;

		private int m_intMaxPECInterval;

		private int m_intMinPECInterval;

		private double m_dblMaxPECLinearStartingPosition;

		private double m_dblMinPECLinearStartingPosition;

		/// <summary>
		/// The plain starting position limit, ±9999.999, is ten times narrower than the linear one,
		/// ±99999.999.
		/// </summary>
		private double m_dblMaxPECStartingPosition;

		private double m_dblMinPECStartingPosition;

		private string m_strSettingValueIsOutOfRange;

		/// <summary>
		/// The PEC limits are set once here; if the try block fails before blnSucceeded is set, the finally
		/// disposes the half-built object.
		/// </summary>
		public CBallScrew() : base("005", "CBallScrew")
		{
			bool blnSucceeded = false;
			checked
			{
				try
				{
					this.m_intMaxPECPoint = 384;
					this.m_intMaxPECInterval = 65535;
					this.m_intMaxPECData = 32767;
					this.m_intMinPECData = -32768;
					this.m_dblMaxPECLinearStartingPosition = 99999.999;
					this.m_dblMinPECLinearStartingPosition = -99999.999;
					this.m_dblMaxPECStartingPosition = 9999.999;
					this.m_dblMinPECStartingPosition = -9999.999;
					this.m_strSettingValueIsOutOfRange = "Setting value is out of range";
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
					// strFullMethodName gets the method name and arguments, e.g.
					// "SetDataUnit(enDataUnit Unit_Inch)", and serves as both the error source and
					// the logged text.
					strFullMethodName = strFullMethodName + string.Format("{0}{1}", strSource, strParam);
					if (enDataUnit != DataUnitEnum.Unit_mm)
					{
						if (enDataUnit != DataUnitEnum.Unit_Inch)
						{
							// The error text carries the numeric value, so an undefined value such
							// as 7 yields "Invalid data unit value = 7".
							string strErrorMessage = string.Format("Invalid data unit value = {0}", ((int)enDataUnit).ToString());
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

		/// <summary>
		/// Accepts -32768 to 32767 inclusive. A value of 40000 or -40000 reaches ThrowNE with the
		/// caller's strErrorSource as source, and the error then goes through this method's catch
		/// to AllExceptionHandler.
		/// </summary>
		private void ValidatePECData(int intValue, string strErrorSource, int intErrorCode)
		{
			Monitor.Enter(this.MonitorObject);
			bool blnException = false;
			string strParam = "";
			string strErrorMessage = "";
			string strLogMessage = "";
			string strSource = "ValidatePECData";
			checked
			{
				try
				{
					strParam = strParam + "(" + string.Format("intValue {0}", intValue.ToString());
					// A null strErrorSource makes this ToString call throw, which also lands in
					// the catch.
					strParam = strParam + ", " + string.Format("strSource {0}", strErrorSource.ToString());
					strParam += ") - ";
					if (intValue < this.m_intMinPECData || intValue > this.m_intMaxPECData)
					{
						strErrorMessage = string.Format("{0}", this.m_strSettingValueIsOutOfRange);
						this.ThrowNE(strErrorSource, strErrorMessage);
					}
				}
				catch (Exception ex)
				{
					blnException = true;
					this.AllExceptionHandler(strSource, strParam, ex);
				}
				finally
				{
					// strLogMessage stays empty, so the log carries only the source and the
					// argument text, at logAll.
					this.LogMessage(strSource, strParam, strLogMessage, LoggingLevelEnum.logAll, blnException);
					Monitor.Exit(this.MonitorObject);
				}
			}
		}
	}
}
