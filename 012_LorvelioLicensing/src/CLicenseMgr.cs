/*
 * Wraps a native licensing job in a lock-guarded class and builds coded messages for the
 * exceptions it raises. The constructor sets the class id used in every error code and then calls
 * CreateJob. CloseJob checks in any checked-out feature, then frees the job and runs cleanup while
 * holding the monitor lock. The Throw helpers add a code from GetErrorCode to their message, and
 * AllExceptionHandler wraps caught exceptions, giving unknown types a code offset by 5000.
 */
using System;

namespace Lorvelio.Licensing
{
	public partial class CLicenseMgr : IDisposable
	{
		private string m_strClassName;
		private string m_strClassId;
		private object m_objMonitorObject;
		//License Features
		private string m_strFeatureName;
		private string m_strFeatureLabel;
		private bool m_blnCheckOut;
		private unsafe lm_handle* m_lm_job;

		public CLicenseMgr()
		{
			// This id fills the three middle digits of every code from GetErrorCode and
			// GetExceptionErrorCode.
			m_strClassId = "001";
			m_strClassName = "CLicenseMgr";
			m_objMonitorObject = new object();

			CreateJob();
		}

		private void ep()
		{
		}

		public unsafe void CloseJob()
		{
			// The lock is taken before the try and released in the finally, so check-in and job
			// release do not overlap with other callers that lock the same object.
			System.Threading.Monitor.Enter(m_objMonitorObject);
			try
			{
				if(m_blnCheckOut == true)
				{
					CheckIn(m_strFeatureName,m_strFeatureLabel);
				}
			}
			catch (Exception)
			{
				//do nothing
			}
			finally
			{
				// This runs even if CheckIn throws. Setting lm_job to null afterwards stops a
				// second CloseJob from freeing the same job.
				if (Module1.lm_job != null) Module1.lc_free_job(Module1.lm_job);
				Module1.lm_job = null;
				Module1.lc_cleanup();
				System.Threading.Monitor.Exit(m_objMonitorObject);
			}
		}

		private void ThrowAE(int intFunctionId,string strMessage,string strError)
		{
			string strErrorCode = null;
			string strCombinedMessage = null;

			strErrorCode = "";
			strErrorCode = GetErrorCode(intFunctionId);

			strCombinedMessage = String.Format("{0} Failed to {1} - {2}",strErrorCode,strMessage,strError);

			throw(new ApplicationException(strCombinedMessage.ToString()));
		}

		private void ThrowARGE(int intFunctionId,string strMessage,string strError)
		{
			string strErrorCode = null;
			string strCombinedMessage = null;

			strErrorCode = "";
			strErrorCode = GetErrorCode(intFunctionId);

			strCombinedMessage = String.Format("{0} Failed to {1} - {2}", strErrorCode,strMessage,strError);

			throw(new ArgumentOutOfRangeException(strCombinedMessage.ToString()));
		}

		private void ThrowNE(int intFunctionId,string strMessage,string strError)
		{
			string strErrorCode = null;
			string strCombinedMessage = null;

			strErrorCode = "";
			strErrorCode = GetErrorCode(intFunctionId);

			strCombinedMessage = String.Format("{0} Failed to {1} - {2}",strErrorCode,strMessage,strError);

			throw(new NotSupportedException(strCombinedMessage.ToString()));
		}

		private void AllExceptionHandler(string strFunction,string strParameters,Exception ex,int intFunctionErrorCode)
		{
			string strExceptionMessage = null;
			Type exceptionType = null;
			string strExceptionErrorCode = null;
			const int intExceptionBase = 100;
			ApplicationException appex = null;
			NotSupportedException ntex = null;
			Exception genex = null;

			strExceptionMessage = "";
			strExceptionErrorCode = "";
			try
			{
				strExceptionErrorCode = GetExceptionErrorCode(intFunctionErrorCode);
				exceptionType = ex.GetType();
				// Types are compared exactly, so subclasses such as ArgumentNullException fall
				// through to the generic branch. Each exception thrown here is caught by the
				// matching catch below and thrown again, so callers get the wrapper with the
				// original as InnerException.
				if (exceptionType == typeof(ArgumentOutOfRangeException))
				{
					throw(new ApplicationException(ex.Message,ex));
				}
				if (exceptionType == typeof(ApplicationException))
				{
					throw(new ApplicationException(ex.Message,ex));
				}
				else if (exceptionType == typeof(NotSupportedException))
				{
					throw(new NotSupportedException(ex.Message,ex));
				}
				else
				{
					strExceptionMessage = String.Format("{0} Exception occurs in {1}:{2}",strExceptionErrorCode,m_strClassName,strFunction);
					strExceptionMessage += String.Format("{0} - {1}",strParameters,ex.Message);
					throw(new Exception(strExceptionMessage,ex));
				}
			}
			catch (ApplicationException appx)
			{
				appex = appx;
				throw(appex);
			}
			catch (NotSupportedException ntx)
			{
				ntex = ntx;
				throw(ntex);
			}
			catch (Exception genx)
			{
				genex = genx;
				throw(genex);
			}
		}

		private string GetErrorCode(int intErrorCode)
		{
			string strErrorCode = null;

			strErrorCode = "";
			// String arguments ignore the numeric format, so with class id "001" and code 12 the
			// result is "E01080010012".
			strErrorCode = String.Format("E{0:0000}{1:000}{2:0000}","0108",m_strClassId,intErrorCode);
			return strErrorCode;
		}

		private string GetExceptionErrorCode(int intErrorCode)
		{
			string strErrorCode = null;

			strErrorCode = "";
			// For example, code 12 becomes 5012, which gives "E01080015012".
			intErrorCode = intErrorCode + 5000;
			strErrorCode = String.Format("E{0:0000}{1:000}{2:0000}","0108",m_strClassId,intErrorCode);
			return strErrorCode;
		}


		private string GetErrorNumberFromErrorMessage(string strErrorCode)
		{
			string strNumber = null;
			strNumber = "";
			// This takes the first 12 characters, which is the full length of a code with a
			// four-digit number, and it throws if the string is shorter.
			strNumber = strErrorCode.Substring(0,12);
			return strNumber;
		}

		protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
		{
			if (disposing == true)
			{
				ep();
			}
		}
		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}
	}
}
