/*
 * Holds one alarm's message, type and number, fixed at construction and exposed read-only through
 * the plugin framework's alarm interface.
 */
using System;

namespace LorvelioComponent_21
{
    public class LorvelioAlarm : Predator.CNCService.Plugins.State_Machines.IAlarm
    {
        private string m_Message;
        private string m_Type;
        private int m_Number;

        /// <summary>
        /// Callers giving only a message get an empty Type and a Number of zero.
        /// </summary>
        public LorvelioAlarm(string message, string type = "", int number = 0)
        {
            m_Message = message;
            m_Type = type;
            m_Number = number;
        }

        public string Message
        {
            get { return m_Message; }
        }

        public string Type
        {
            get { return m_Type; }
        }

        public int Number
        {
            get { return m_Number; }
        }
    }
}
