namespace ModBusComponent.Device
{
    /// <summary>
    /// This class holds the results of a ReadDoubleWord request and provides access to 
    /// the various parts of the result.
    /// </summary>
    public class DoubleWordReadResult
    {
        /// <summary>
        /// Holds the two 16-bit registers as one 32-bit value, highWord in the upper half and lowWord
        /// in the lower half.
        /// </summary>
        private bool m_Success;
        private int m_Value;

        /// <summary>
        /// Initializes a new instance of the <see cref="DoubleWordReadResult" /> class.
        /// </summary>
        /// <param name="success">if set to <c>true</c> [success].</param>
        /// <param name="lowWord">The register read at the lower address.</param>
        /// <param name="highWord">The register read at the next address.</param>
        public DoubleWordReadResult(bool success, ushort lowWord, ushort highWord)
        {
            m_Success = success;
            // highWord is shifted into the upper half, e.g. lowWord = 0x1234 and highWord = 0x0001
            // give 0x00011234 = 70196. If highWord is 0x8000 or more, the sign bit is set and Value
            // is negative.
            m_Value = (highWord << 16) + lowWord;
        }

        /// <summary>
        /// Gets a value indicating whether this <see cref="DoubleWordReadResult" /> is success.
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
        public int Value { get { return m_Value; } }

        /// <summary>
        /// Gets the high1.
        /// </summary>
        /// <value>
        /// The high1.
        /// </value>
        public byte High1 { get { return (byte)((m_Value & 0xFF00) >> 8); } }
        /// <summary>
        /// Gets the low1.
        /// </summary>
        /// <value>
        /// The low1.
        /// </value>
        public byte Low1 { get { return (byte)((m_Value & 0x00FF)); } }
        /// <summary>
        /// Gets the high2.
        /// </summary>
        /// <value>
        /// The high2.
        /// </value>
        public byte High2 { get { return (byte)((m_Value & 0xFF000000) >> 24); } }
        /// <summary>
        /// Gets the low2.
        /// </summary>
        /// <value>
        /// The low2.
        /// </value>
        public byte Low2 { get { return (byte)((m_Value & 0x00FF0000) >> 16); } }

        /// <summary>
        /// Gets the high.
        /// </summary>
        /// <value>
        /// The high.
        /// </value>
        public ushort High { get { return (ushort)((m_Value & 0xFFFF0000) >> 16); } }
        /// <summary>
        /// Gets the low.
        /// </summary>
        /// <value>
        /// The low.
        /// </value>
        public ushort Low { get { return (ushort)((m_Value & 0x0000FFFF)); } }
    }
}
