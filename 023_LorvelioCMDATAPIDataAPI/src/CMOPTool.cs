/*
 * Holds MOP tool limit fields and returns the MOP tool count limit while holding the object's
 * monitor, logging the call and the returned value.
 */
using System;
using System.Runtime.CompilerServices;
using System.Threading;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CMOPTool : CBase
	{
		private int m_intMaxToolNumber;

		private int m_intMaxToolPotNumber;

		private int m_intMaxToolGroupNumber;

		private int m_intMaxMOPToolNumber;

		private int m_intMaxCuttingTime;

		private int m_intMinCuttingTime;

		public int GetMaxMOPToolData()
		{
			Monitor.Enter(this.MonitorObject);
			bool blnException = false;
			string strParam = "";
			string strFullMethodName = "";
			string strSource = "GetMaxMOPToolData";
			checked
			{
				try
				{
					strParam = strParam + "(" + ") - ";
					strFullMethodName += string.Format("{0}{1}", strSource, strParam);
					// The return value is read before the finally runs. The finally then appends
					// it to the log text and releases the monitor.
					return this.m_intMaxMOPToolNumber;
				}
				catch (Exception ex)
				{
					blnException = true;
					this.AllExceptionHandler(strSource, strParam, ex);
				}
				finally
				{
					strFullMethodName += string.Format("Return {0} - ", this.m_intMaxMOPToolNumber.ToString());
					this.LogMessage(strSource, strParam, strFullMethodName, LoggingLevelEnum.logGet, blnException);
					Monitor.Exit(this.MonitorObject);
				}
				// Reached only if AllExceptionHandler returns instead of throwing.
				return 0;
			}
		}
	}
}
