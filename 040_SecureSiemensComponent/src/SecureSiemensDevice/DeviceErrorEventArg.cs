/*
 * Event arguments that carry a device error's text, fixed at construction and exposed read-only
 * through Message.
 */
using System;

namespace SecureSiemensComponent.SecureSiemensDevice
{
    public class DeviceErrorEventArg : EventArgs
    {
        private readonly string m_Message;

        public DeviceErrorEventArg(string message)
        {
            m_Message = message;
        }

        public string Message
        {
            get { return m_Message; }
        }
    }
}
