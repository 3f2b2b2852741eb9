using System;

namespace SecureGerberComponent.SecureGerberDevice
{
    /// <summary>
    /// Used to wrap an Device Error
    /// </summary>
    public class DeviceErrorEventArg : EventArgs
    {
        #region Variables

        /// <summary>
        /// Carries log text from Device to the terminal; may be null if the sender passes null.
        /// </summary>
        private readonly string m_Message;

        #endregion

        #region Constructors

        /// <summary>
        /// Creates a device error
        /// </summary>
        /// <param name="message"></param>
        public DeviceErrorEventArg(string message)
        {
            m_Message = message;
        }

        #endregion

        # region Methods

        /// <summary>
        /// A Message to display.
        /// </summary>
        public string Message
        {
            get { return m_Message; }
        }

        #endregion
    }
}
