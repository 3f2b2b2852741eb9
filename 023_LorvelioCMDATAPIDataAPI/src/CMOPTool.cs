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

		/// <summary>
		/// Returns the stored maximum MOP tool number. It returns 0 only if an exception is handled
		/// without being rethrown.
		/// </summary>
		public int GetMaxMOPToolData()
		{
			Monitor.Enter(this.MonitorObject);
			bool flag = false;
			string text = "";
			string text2 = text;
			string text3 = text;
			string strSource = "GetMaxMOPToolData";
			checked
			{
				int maxMOPToolNumber;
				try
				{
					text2 = text2 + "(" + ") - ";
					text3 += string.Format("{0}{1}", strSource, text2);
					maxMOPToolNumber = this.m_intMaxMOPToolNumber;
					return maxMOPToolNumber;
				}
				catch (Exception ex)
				{
					flag = true;
					this.AllExceptionHandler(strSource, text2, ex);
				}
				finally
				{
					// The finally logs the field itself, so the value in the log matches the value
					// returned.
					int intMaxMOPToolNumber = this.m_intMaxMOPToolNumber;
					text3 += string.Format("Return {0} - ", intMaxMOPToolNumber.ToString());
					this.LogMessage(strSource, text2, text3, LoggingLevelEnum.logGet, flag);
					Monitor.Exit(this.MonitorObject);
				}
				return 0;
			}
		}
	}
}
