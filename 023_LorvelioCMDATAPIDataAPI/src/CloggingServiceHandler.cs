/*
 * Latches a flag when ApiLog's static log-level event fires after HookLog subscribes; callers poll
 * IsLogEventChanged and clear it with ResetLogEventChanged.
 */
namespace Lorvelio.CMDATAPI.DataAPI
{
    using static Lorvelio.ApiLog;
    using System.Runtime.InteropServices;

    internal class CLoggingServiceHandler
    {
        private bool m_blnLogEventChanged;

        public CLoggingServiceHandler()
        {
            this.m_blnLogEventChanged = false;
        }

        public void HookLog(ApiLog p)
        {
            // The static event keeps this instance reachable until UnHookLog runs, and hooking
            // twice adds two subscriptions.
            ApiLog.logLevelChanged += new ApiLog.logLevelChangedEventHandler(this.LogLevelChangedEventHandler);
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public bool IsLogEventChanged()
        {
            return this.m_blnLogEventChanged;
        }

        public void LogLevelChangedEventHandler()
        {
            this.m_blnLogEventChanged = true;
        }

        public void ResetLogEventChanged()
        {
            this.m_blnLogEventChanged = false;
        }

        public void UnHookLog(ApiLog p)
        {
            // A new delegate with the same target and method equals the subscribed one, so this
            // removes one subscription.
            ApiLog.logLevelChanged -= new ApiLog.logLevelChangedEventHandler(this.LogLevelChangedEventHandler);
        }
    }
}
