namespace ModBusComponent.Device
{
    /// <summary>
    /// This class holds the results of a ReadWord request and provides access to 
    /// the various parts of the result.
    /// </summary>
    public class WordReadResult
    {
        /// <summary>
        /// Holds one 16-bit register exactly as read. Value is kept even when Success is false, so
        /// callers must check Success first.
        /// </summary>
        private ushort m_Value;
        private bool m_Success;
        /// <summary>
        /// Initializes a new instance of the <see cref="WordReadResult" /> class.
        /// </summary>
        /// <param name="success">if set to <c>true</c> [success].</param>
        /// <param name="value">The value.</param>
        public WordReadResult(bool success, ushort value)
        {
            m_Success = success;
            m_Value = value;
        }

        /// <summary>
        /// Gets a value indicating whether this <see cref="WordReadResult" /> is success.
        /// </summary>
        /// <value>
        /// 	<c>true</c> if success; otherwise, <c>false</c>.
        /// </value>
        public bool Success { get { return m_Success; } }
        /// <summary>
        /// Gets the value.
        /// </summary>
        /// <value>
        /// The value.
        /// </value>
        public ushort Value { get { return m_Value; } }

        /// <summary>
        /// Gets the high.
        /// </summary>
        /// <value>
        /// The high.
        /// </value>
        public byte High { get { return (byte)(m_Value >> 8); } }
        /// <summary>
        /// Gets the low.
        /// </summary>
        /// <value>
        /// The low.
        /// </value>
        public byte Low { get { return (byte)(m_Value & 0xFF); } }
    }
}
