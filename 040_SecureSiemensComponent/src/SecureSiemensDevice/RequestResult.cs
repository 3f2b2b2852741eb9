/*
 * Wraps the outcome of a request: callers get instances only from Success or Failure, and a
 * non-null failure message alone decides which state applies.
 */
namespace SecureSiemensComponent.SecureSiemensDevice
{

    public class RequestResult<T>
    {
        private string m_FailureMessage;
        private T m_Result;

        private RequestResult()
        {
        }

        public static RequestResult<T> Success(T item)
        {
            var requestResult = new RequestResult<T>();
            requestResult.m_Result = item;
            return requestResult;
        }

        /// <summary>
        /// A null message yields an object whose isSuccess is true, because the state comes from
        /// the message, not from the factory method used.
        /// </summary>
        public static RequestResult<T> Failure(string message)
        {
            var requestResult = new RequestResult<T>();
            requestResult.m_FailureMessage = message;
            return requestResult;
        }

        public bool isSuccess
        {
            get { return !isFailure; }
        }

        public bool isFailure
        {
            get { return m_FailureMessage != null; }
        }

        /// <summary>
        /// On a failed result this holds default(T).
        /// </summary>
        public T Result
        {
            get { return m_Result; }
        }

        public string FailureMessage
        {
            get { return m_FailureMessage; }
        }
    }
}
