/*
 * Holds either a value or a failure message from a device read. Failure is decided only by a
 * non-null message, so Failure(null) reads as success. The private constructor makes the two
 * factories the only way to build one.
 */
namespace SecureGerberComponent.SecureGerberDevice
{
    public class RequestResult<T>
    {
        #region Variables

        private string m_FailureMessage = null;
        private T m_Result = default(T);

        #endregion

        #region Constructos
        private RequestResult() { }

        public static RequestResult<T> Success(T item)
        {
            // Success(default(T)) is still a success, because only the message decides.
            return new RequestResult<T>
            {
                m_Result = item
            };
        }

        public static RequestResult<T> Failure(string message)
        {
            return new RequestResult<T>
            {
                m_FailureMessage = message
            };
        }

        #endregion

        #region Methods

        public bool isSuccess
        {
            get { return !isFailure; }
        }

        public bool isFailure
        {
            get { return m_FailureMessage != null; }
        }

        /// <summary>
        /// On a failure this returns default(T).
        /// </summary>
        public T Result
        {
            get
            {
                return m_Result;
            }
        }

        public string FailureMessage
        {
            get { return m_FailureMessage; }
        }


        #endregion
    }
}
