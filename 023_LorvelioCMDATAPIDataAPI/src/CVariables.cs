/*
 * Reads and writes the controller's common variables and reports their counts. The counts come
 * from shared CBase fields, the maximum one stored by CMachine.Init. GetCommonVariableValue and
 * SetCommonVariableValue go through GetData and address the controller with a zero-based index one
 * below the caller's number.
 */
using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Threading;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CVariables : CBase
	{
		private double m_dblMinCommonVarirable;

		private double m_dblMaxCommonVarirable;

		/// <summary>
		/// The constructor fixes the value range at -99999.999 to 99999.999 and logs itself at
		/// logAll.
		/// </summary>
		public CVariables() : base("023", "CVariable")
		{
			bool blnSucceeded = false;
			checked
			{
				try
				{
					string strParam = "";
					string strSource = "" + MethodBase.GetCurrentMethod().ToString();
					try
					{
						strParam = strParam + "(" + ")";
						strParam += " - ";
						this.m_dblMinCommonVarirable = -99999.999;
						this.m_dblMaxCommonVarirable = 99999.999;
					}
					catch (Exception ex) when (ex is NotSupportedException || ex is ApplicationException)
					{
						throw;
					}
					catch (Exception ex)
					{
						this.AllExceptionHandler(strSource, strParam, ex);
					}
					finally
					{
						this.LogMessage(strSource, strParam, LoggingLevelEnum.logAll);
					}
					// blnSucceeded is set only when the inner block ends without an exception escaping.
					// Otherwise the outer finally disposes the object.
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

		public int GetCommonVariableCount()
		{
			Monitor.Enter(this.MonitorObject);
			bool blnException = false;
			string strParam = "";
			string strFullMethodName = "";
			string strSource = "GetCommonVariableCount";
			int commonVariableCount = 0;
			checked
			{
				try
				{
					strParam = strParam + "(" + ") - ";
					strFullMethodName += string.Format("{0}{1}", strSource, strParam);
					// The value is copied into a local first, so the finally can log it after the
					// return.
					commonVariableCount = CBase.m_intMaxCommonVariables;
					return commonVariableCount;
				}
				catch (Exception ex)
				{
					blnException = true;
					this.AllExceptionHandler(strSource, strParam, ex);
				}
				finally
				{
					strFullMethodName += string.Format("Return {0} - ", commonVariableCount.ToString());
					this.LogMessage(strSource, strParam, strFullMethodName, LoggingLevelEnum.logGet, blnException);
					Monitor.Exit(this.MonitorObject);
				}
				// Reached only if AllExceptionHandler returns instead of throwing.
				return 0;
			}
		}

		/// <summary>
		/// Returns the shared optional common-variable limit. strFullMethodName is not given the method name
		/// before the return value is logged.
		/// </summary>
		public int GetOptionCommonVariableCount()
		{
			Monitor.Enter(this.MonitorObject);
			bool blnException = false;
			string strParam = "";
			string strFullMethodName = "";
			string strSource = "GetOptionCommonVariableCount";
			checked
			{
				try
				{
					strParam = strParam + "(" + ") - ";
					// m_intMaxOptionCommonVariables is a CBase static, so every CBase object sees
					// the same limit.
					return CBase.m_intMaxOptionCommonVariables;
				}
				catch (Exception ex)
				{
					blnException = true;
					this.AllExceptionHandler(strSource, strParam, ex);
				}
				finally
				{
					// The finally reads the shared field again for the log instead of reusing the
					// value already returned.
					strFullMethodName += string.Format("Return {0} - ", CBase.m_intMaxOptionCommonVariables.ToString());
					this.LogMessage(strSource, strParam, strFullMethodName, LoggingLevelEnum.logGet, blnException);
					Monitor.Exit(this.MonitorObject);
				}
				return 0;
			}
		}

		/// <summary>
		/// Common variable numbers start at 1.
		/// </summary>
		public double GetCommonVariableValue(int intIndex)
		{
			return this.GetData("GetCommonVariableValue", string.Format("(intIndex {0}) - ", intIndex), strMessage =>
			{
				double dblValue = 0;
				// Variable 1 is controller index 0. An intIndex of 32769 or more overflows the
				// checked short cast and raises OverflowException.
				this.CheckErrorCode(CBase.m_objApi.GetFloat(4001, checked((short)(intIndex - 1)), 0, ref dblValue, this.m_nSubSystem), strMessage);
				return dblValue;
			});
		}

		/// <summary>
		/// Values outside -99999.999 to 99999.999 are refused before the controller is called.
		/// </summary>
		public void SetCommonVariableValue(int intIndex, double dblValue)
		{
			this.GetData("SetCommonVariableValue", string.Format("(intIndex {0}, dblValue {1}) - ", intIndex, dblValue), strMessage =>
			{
				// The check runs before SetFloat, so 100000 or -100000 is refused and the
				// controller is not written.
				if (dblValue < this.m_dblMinCommonVarirable || dblValue > this.m_dblMaxCommonVarirable)
				{
					this.ThrowAE(strMessage, string.Format("Setting value {0} is out of range", dblValue));
				}
				this.CheckErrorCode(CBase.m_objApi.SetFloat(4001, checked((short)(intIndex - 1)), 0, dblValue, this.m_nSubSystem), strMessage);
				// GetData's result is discarded, and the method returns nothing.
				return dblValue;
			}, LoggingLevelEnum.logSet);
		}
	}
}
