namespace Lorvelio.CLDATAPI.DataAPI.MacMan
{
    /// <summary>
    /// Plain record for one operation history entry. It does no locking.
    /// </summary>
    public class COperation
    {
        //'local variable(s) to hold property value(s)
        private string m_strDate;
        /// <summary>
        /// Kept as text exactly as read from the NC, with the date as YY/MM/DD and the time as
        /// HH:MM:SS. Nothing here parses them.
        /// </summary>
        private string m_strTime;
        private string m_strData;

        public COperation()
        {
        }

        /// <summary>
        /// Date
        ///
        /// Returns the date of the operation (YY/MM/DD).
        /// </summary>
        /// <returns>None</returns>
        /// <remarks></remarks>
        public string Date
        {
            get
            {
                // The date of the operation
                return m_strDate;
            }
            set
            {
                m_strDate = value;
            }
        }

        /// <summary>
        /// Time
        ///
        /// Returns the time of the operation (HH:MM:SS).
        /// </summary>
        /// <returns>None</returns>
        /// <remarks></remarks>
        public string Time
        {
            get
            {
                // The time of the operation
                return m_strTime;
            }
            set
            {
                m_strTime = value;
            }
        }

        /// <summary>
        /// Data
        ///
        /// The operation message.
        /// </summary>
        /// <returns>None</returns>
        /// <remarks></remarks>
        public string Data
        {
            get
            {
                // The operation message
                return m_strData;
            }
            set
            {
                m_strData = value;
            }
        }
    }
}
