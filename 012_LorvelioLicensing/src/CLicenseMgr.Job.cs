/*
 * Manages a license job and feature checkout through native calls on Module1. CreateJob creates a
 * job in Module1.lm_job on first use, reuses it afterwards, and copies it into m_lm_job. CheckOut
 * and CheckIn use m_lm_job, so until CreateJob has stored a job they fail with "No license job".
 * All three methods hold m_objMonitorObject for their whole body and report failures through
 * ThrowAE with their own function id. Any exception raised inside their try blocks goes to
 * AllExceptionHandler.
 */
using System;

namespace Lorvelio.Licensing
{
	public partial class CLicenseMgr
	{
		private unsafe void CreateJob()
		{
			const int intFunctionId = 1;
			// The monitor is entered before the try, so the finally block exits only a monitor
			// that was actually entered.
			System.Threading.Monitor.Enter(m_objMonitorObject);
			try
			{
				// The null check and the store run under the monitor, so callers locking the same
				// object cannot both create a job.
				if (Module1.lm_job == null)
				{
					lm_handle* job;
					int intStatus = Module1.lc_new_job(out job);
					if (intStatus != 0)
					{
						ThrowAE(intFunctionId, "create license job", Module1.lc_errstring(job));
					}
					Module1.lm_job = job;
				}
				// This line runs whether the job was just created or already existed, so m_lm_job
				// always matches Module1.lm_job.
				m_lm_job = Module1.lm_job;
			}
			catch (Exception ex)
			{
				AllExceptionHandler("CreateJob", "() - ", ex, intFunctionId);
			}
			finally
			{
				System.Threading.Monitor.Exit(m_objMonitorObject);
			}
		}

		public unsafe void CheckOut(string strFeatureName, string strFeatureVersion, string strFeatureLabel, string strLicensePath)
		{
			const int intFunctionId = 2;
			string strParameters = String.Format("(strFeatureName {0}, strFeatureVersion {1}, strFeatureLabel {2}, strLicensePath {3}) - ",
				strFeatureName, strFeatureVersion, strFeatureLabel, strLicensePath);
			System.Threading.Monitor.Enter(m_objMonitorObject);
			try
			{
				// Only the name and version are validated; the label and the license path may be
				// null or empty.
				if (String.IsNullOrEmpty(strFeatureName) || String.IsNullOrEmpty(strFeatureVersion))
				{
					ThrowAE(intFunctionId, "check out license", "Feature name and version must not be blank");
				}
				string strMessage = String.Format("check out feature '{0}' version '{1}'", strFeatureName, strFeatureVersion);
				if (m_lm_job == null)
				{
					ThrowAE(intFunctionId, strMessage, "No license job");
				}
				int intStatus = Module1.lc_checkout(m_lm_job, strFeatureName, strFeatureVersion, 1, strLicensePath);
				// Any nonzero status counts as failure, and the message comes from lc_errstring
				// for this job.
				if (intStatus != 0)
				{
					ThrowAE(intFunctionId, strMessage, Module1.lc_errstring(m_lm_job));
				}
				// These fields change only after a zero status, so a failed checkout leaves the
				// previous values in place.
				m_strFeatureName = strFeatureName;
				m_strFeatureLabel = strFeatureLabel;
				m_blnCheckOut = true;
			}
			catch (Exception ex)
			{
				AllExceptionHandler("CheckOut", strParameters, ex, intFunctionId);
			}
			finally
			{
				System.Threading.Monitor.Exit(m_objMonitorObject);
			}
		}

		public unsafe void CheckIn(string strFeatureName, string strFeatureLabel)
		{
			const int intFunctionId = 3;
			string strParameters = String.Format("(strFeatureName {0}, strFeatureLabel {1}) - ", strFeatureName, strFeatureLabel);
			System.Threading.Monitor.Enter(m_objMonitorObject);
			try
			{
				if (m_lm_job == null)
				{
					ThrowAE(intFunctionId, String.Format("check in feature '{0}'", strFeatureName), "No license job");
				}
				// Unlike CheckOut, this method reads no status: once a job exists, the flag is
				// cleared after the call returns.
				Module1.lc_checkin(m_lm_job, strFeatureName);
				m_blnCheckOut = false;
			}
			catch (Exception ex)
			{
				AllExceptionHandler("CheckIn", strParameters, ex, intFunctionId);
			}
			finally
			{
				System.Threading.Monitor.Exit(m_objMonitorObject);
			}
		}
	}
}
