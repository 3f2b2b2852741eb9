using System;
using System.Collections.Generic;

namespace FanucBackupComponent.OutputStyles
{
    /// <summary>
    /// Common shape of a backup output. Callers add variable ranges, set macro values and then call
    /// SendOutput.
    /// </summary>
    interface IBackup
    {
        /// <summary>
        /// Send a message, general information we want to know
        /// </summary>
        event EventHandler<ReportingEventArgs> MessageReceived;
        /// <summary>
        /// Send a message for any type of error. Give useful information
        /// </summary>
        event EventHandler<ReportingEventArgs> LogError;
        /// <summary>
        /// Send a message for any trace issue, when we are trying to send the value and an error has occurred
        /// </summary>
        event EventHandler<ReportingEventArgs> LogTraceError;

        /// <summary>
        /// Each tuple is a variable number and its reading. Ranges gather until ClearVariables is
        /// called.
        /// </summary>
        void AddVariableRange(List<Tuple<int, string>> rangeResults);
        void ClearVariables();

        /// <summary>
        /// Hold the dictionary of macroreplacements
        /// </summary>
        void SetMacroReplace(Dictionary<int, string> macroReplace);
        /// <summary>
        /// Use the macro variabls examinating the backup command, and run the list
        /// </summary>
        List<Int32> GetMacroReplaceList();

        /// <summary>
        /// Send the output depending on the type of backup we are doing
        /// </summary>
        void SendOutput();
    }
}
