namespace SecureGerberComponent.SecureGerberDevice
{
    /// <summary>
    /// Represent the status of a Connection Result.
    /// </summary>
    public class ConnectionResult
    {
        #region Variables

        /// <summary>
        /// Null means success; any non-null message, including an empty one, means failure.
        /// </summary>
        private string m_FailureMessage;

        #endregion

        #region Constructos

        /// <summary>
        /// Successful connection result.
        /// </summary>
        public ConnectionResult()
        {
            m_FailureMessage = null;
        }

        /// <summary>
        /// Constructor that will also allow a message to be sent along with it.
        /// </summary>
        /// <param name="failureMessage"></param>
        public ConnectionResult(string failureMessage)
        {
            m_FailureMessage = failureMessage;
        }

        #endregion

        #region Methods

        /// <summary>
        /// True if there are no failures...
        /// </summary>
        public bool IsSuccess
        {
            // Decided only by whether a message was supplied, so new ConnectionResult("") counts
            // as a failure.
            get { return m_FailureMessage == null; }
        }

        /// <summary>
        /// Display the failure message if there is one...
        /// </summary>
        /// <returns>The failure message or Successful</returns>
        public override string ToString()
        {
            // Returns the failure text, or "Successful" when there is none.
            if (m_FailureMessage != null) { return m_FailureMessage; }

            return "Successful";
        }

        #endregion
    }
}
