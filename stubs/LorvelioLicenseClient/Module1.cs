// Stand-in for the licence manager client library (outside code) that 012 CLicenseMgr calls through Module1.
// There is no licence server here: every check-out is refused with a plain error code and text.
using System;
using System.Runtime.InteropServices;

public struct lm_handle
{
	public int err;
}

public static unsafe class Module1
{
	public const int LM_NOFEATURE = -5;
	public const int LM_BADHANDLE = -134;

	public static lm_handle* lm_job;

	public static int lc_new_job(out lm_handle* job)
	{
		job = (lm_handle*)Marshal.AllocHGlobal(sizeof(lm_handle));
		job->err = 0;
		return 0;
	}

	public static int lc_checkout(lm_handle* job, string feature, string version, int count, string path)
	{
		if (job == null) return LM_BADHANDLE;
		job->err = LM_NOFEATURE;
		return job->err;
	}

	public static int lc_checkin(lm_handle* job, string feature)
	{
		return job == null ? LM_BADHANDLE : 0;
	}

	public static string lc_errstring(lm_handle* job)
	{
		int err = job == null ? LM_BADHANDLE : job->err;
		return err == LM_NOFEATURE
			? String.Format("No such feature exists or no licence server answers ({0})", err)
			: String.Format("Licence client error ({0})", err);
	}

	public static void lc_free_job(lm_handle* job)
	{
		Marshal.FreeHGlobal((IntPtr)job);
	}

	public static void lc_cleanup()
	{
	}
}
