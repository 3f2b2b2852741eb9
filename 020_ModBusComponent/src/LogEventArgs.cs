/*
 * Carries a log message and a severity string to event handlers; ToString yields only the message.
 */
using System;

namespace ModBusComponent
{   
    public class LogEventArgs : EventArgs
    {
        public string Message { get; set; }
        public string LogSeverity { get; set; }

        public LogEventArgs(string message) : this()
        {
            Message = message;
        }

        /// <summary>
        /// Message defaults to empty, but LogSeverity stays null unless a caller sets it.
        /// </summary>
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
