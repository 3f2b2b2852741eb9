/*
 * Reports the outcome of a connection attempt, where a null failure message means success.
 */
namespace SecureSiemensComponent.SecureSiemensDevice
{
    public class ConnectionResult
    {
        private string m_FailureMessage;

        public ConnectionResult()
        {
            m_FailureMessage = null;
        }

        /// <summary>
        /// Passing null here also produces a successful result.
        /// </summary>
        public ConnectionResult(string failureMessage)
        {
            m_FailureMessage = failureMessage;
        }

        public bool IsSuccess
        {
            get { return m_FailureMessage == null; }
        }

        /// <summary>
        /// Returns the failure text, or the word Successful when no message was set.
        /// </summary>
        public override string ToString()
        {

            if (m_FailureMessage != null)
            {
                return m_FailureMessage;
            }

            return "Successful";
        }
    }
}
