using System;

namespace FanucBackupComponent.OutputStyles
{
    /// <summary>
    /// This Event Args class is used to return a resutl object to the caller
    /// as appropriate.
    /// </summary>
    public class ReportingEventArgs : EventArgs
    {
        #region Properties

        /// <summary>
        /// Gets or sets the actual error message returned.
        /// </summary>
        /// <value>
        /// Error Message
        /// </value>
        public string Message { get; set; }
        #endregion Properties
        #region Constructor

        /// <summary>
        /// Handles the construction of the Event Args object with a message.
        /// </summary>
        /// <param name="message">Result string from the initiator.</param>
        public ReportingEventArgs(string message)
        {
            // The value is stored as given, so a null passed here stays null and ToString will
            // then return null.
            Message = message;
        }

        /// <summary>
        /// Constructor with no parameters.
        /// </summary>
        public ReportingEventArgs()
        {
            // Starting from an empty string rather than null lets listeners read Message or call
            // ToString without a null check when no text was supplied.
            Message = string.Empty;
        }
        #endregion Constructor

        #region Object Overriden Mthods

        /// <summary>
        /// Returns the result to the caller.
        /// </summary>
        /// <returns>Result string for the operation.</returns>
        public override string ToString()
        { return Message; }
        #endregion Object Overriden Methods
    }
}
