// Stand-in for the API log client library Lorvelio.ApiLog2 (outside code): CApiLog writes each entry
// as one tab-separated line through System.Diagnostics.Trace.
using System;
using System.Diagnostics;

namespace Lorvelio.ApiLog2
{
	public enum LoggingLevelEnum
	{
		logNone = 0,
		logException = 1,
		logError = 1,
		logSet = 2,
		logGet = 3,
		logAll = 4
	}

	public class CApiLog : IDisposable
	{
		public CApiLog(LoggingLevelEnum enLoggingLevel)
		{
			LoggingLevel = enLoggingLevel;
		}

		public LoggingLevelEnum LoggingLevel { get; set; }

		// The callers pass their own logging-level enums, which share these numbers.
		public void Log(string strApplicationName, string strClassName, string strMethodName, string strIOParameters, string strMessage, Enum enLoggingLevel)
		{
			Trace.WriteLine(String.Join("\t", DateTime.Now.ToString("s"), strApplicationName, strClassName, strMethodName,
				strIOParameters, strMessage, Convert.ToInt32(enLoggingLevel).ToString()));
		}

		public void Dispose()
		{
		}
	}
}
