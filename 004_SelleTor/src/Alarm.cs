using Predator.CNCService.Plugins.State_Machines;

namespace SelleTor
{
    /// <summary>
    /// Class to contain all of the elements associated with an alarm that that will be sent to the state engine. This class inherits from
    /// the interface IAlarm which is a requirement of the class that is associated with the IAlarm Type. Please reference documentation on Predator CNCService.plugins.dll StateEngine namespace.
    /// </summary>
    public class Alarm : IAlarm
    {
        #region IAlarm Interface Compliance

        /// <summary>
        /// This string is the message, if any, that the machine controller handed back to predator.
        /// </summary>
        public string Message
        {
            // Returned by ToString, so it is the text that shows wherever the alarm is printed.
            get { return m_AlarmMessage; }
            set { m_AlarmMessage = value; }
        }

        /// <summary>
        /// Starts as an empty string so ToString never returns null unless null is assigned.
        /// </summary>
        private string m_AlarmMessage = string.Empty;

        /// <summary>
        /// Stays 0 unless set; the terminal fills it by parsing the controller's alarm number.
        /// </summary>
        private int m_AlarmNumber;

        /// <summary>
        /// This is the number, if any, does the machine send predator regarding the type of alarm
        /// </summary>
        public int Number
        {
            get { return m_AlarmNumber; }
            set { m_AlarmNumber = value; }
        }

        /// <summary>
        /// This value isn't used.
        /// </summary>
        public string Type
        {
            // Always empty; the interface requires the member but this machine reports no alarm
            // type.
            get { return string.Empty; }
        }

        #endregion

        /// <summary>
        /// Simple override
        /// </summary>
        /// <returns>String representation of the alarm message</returns>
        public override string ToString()
        {
            return m_AlarmMessage;
        }
    }
}
