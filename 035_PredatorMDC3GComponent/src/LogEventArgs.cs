/*
 * Event data pairing a log message with free-form severity text, returning the message as its
 * string form.
 */
using System;
 

namespace PredatorMDC3GComponent
{
    public class LogEventArgs : EventArgs
    {
        public string Message { get; set; }
        /// <summary>
        /// Neither constructor sets this, so it stays null until assigned.
        /// </summary>
        public string LogSeverity { get; set; }

        public LogEventArgs(string message)
        {
            Message = message;
        }
        public LogEventArgs()
        {
            Message = string.Empty;
        }
 
        public override string ToString()
        {
            return Message;
        }
    }
}
