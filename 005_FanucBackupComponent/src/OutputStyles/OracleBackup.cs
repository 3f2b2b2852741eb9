/*
 * Runs an Oracle SQL command taken from OracleBackupConfig, binding macro and variable values as
 * parameters rather than pasting them into the text. GetMacroReplaceList tells a caller which
 * macro numbers the command uses. SetMacroReplace must supply their values before SendOutput,
 * which enumerates that dictionary. Pairs queued with AddVariableRange switch SendOutput from one
 * execution to one per pair. SendOutput opens a single connection, rewrites the placeholders to
 * bind names and reports failures through the LogError event.
 */
using Oracle.ManagedDataAccess.Client;
using System;
using System.Collections.Generic;
using System.Globalization;
using FanucBackupComponent.Configuration;

namespace FanucBackupComponent.OutputStyles
{
    public class OracleBackup : IBackup
    {
        #region Fields/Properties/Initialization Methods

        /// <summary>
        /// Internal Oracle configuration
        /// </summary>
        private OracleBackupConfig m_OracleConfig;

        /// <summary>
        /// The dictionary of macro variables to variable values!!!!
        /// </summary>
        private Dictionary<int, string> m_MacroReplace;

        /// <summary>
        /// Hold the sql command between the changes made and the original
        /// </summary>
        private string m_SQLCommand;

        /// <summary>
        /// Bind variable names and values for the macros used in the sql command
        /// </summary>
        private Dictionary<string, object> m_MacroParameters = new Dictionary<string, object>();

        /// <summary>
        /// Send a message for general information 
        /// </summary>
        public event EventHandler<ReportingEventArgs> MessageReceived;
        /// <summary>
        /// Send a message for any type of error. Give useful information
        /// </summary>
        public event EventHandler<ReportingEventArgs> LogError;
        /// <summary>
        /// Send a message for any trace issue, when we are trying to send the value and an error has occurred
        /// </summary>
        public event EventHandler<ReportingEventArgs> LogTraceError;

        /// <summary>
        /// The dictionary is kept as the same object, keyed by macro number with each value as
        /// text.
        /// </summary>
        public void SetMacroReplace(Dictionary<int, string> macroReplace)
        {
            m_MacroReplace = macroReplace;
        }

        /// <summary>
        /// Also stores the current command into m_SQLCommand; for example a command containing
        /// \MacroValue3 and \MacroValue7 yields 3 and 7.
        /// </summary>
        public List<int> GetMacroReplaceList()
        {
            // Sneak a peak and see what kind of macro replacements we need to do
            m_SQLCommand = m_OracleConfig.SQLBackupCommand;
            List<int> replacements = StringMethods.MacroVariableValueList(m_SQLCommand);
            return replacements;
        }

        /// <summary>
        /// Each of these helpers raises its event only when a handler is attached, so with no
        /// subscribers the message is dropped.
        /// </summary>
        private void OnLogError(string message)
        {
            // Fire the normal message received event
            if (LogError != null)
            {
                LogError(this, new ReportingEventArgs(message));
            }
        }
        private void OnLogMessage(string message)
        {
            // Fire the normal message received event
            if (MessageReceived != null)
            {
                MessageReceived(this, new ReportingEventArgs(message));
            }
        }
        private void OnLogTrace(string message)
        {
            // Fire the normal message received event
            if (LogTraceError != null)
            {
                LogTraceError(this, new ReportingEventArgs(message));
            }
        }
        #endregion
        /// <summary>
        /// Pairs queued by AddVariableRange accumulate across calls until ClearVariables.
        /// </summary>
        List<Tuple<int, string>> m_VariableRange = new List<Tuple<int, string>>();

        /// <summary>
        /// Initialize the OracleBackup class
        /// </summary>
        public OracleBackup(ref OracleBackupConfig config)
        {
            m_OracleConfig = config;
        }

        /// <summary>
        /// This is not used for this interface for now. 
        /// </summary>
        public string Path { get { return string.Empty; } set { } }

        public void AddVariableRange(List<Tuple<int, string>> rangeResults)
        {
            m_VariableRange.AddRange(rangeResults);
        }
        public void ClearVariables()
        {
            // Empties the queue, so the next SendOutput runs the command once.
            m_VariableRange = new List<Tuple<int, string>>();
        }

        private static object ToParameterValue(string value)
        {
            // Null or "NaN" become database NULL; text that parses as an invariant-culture number
            // becomes a decimal ("12.5" gives 12.5, "1e3" gives 1000); anything else is bound as
            // the original string.
            if (value == null || value == "NaN")
            {
                return DBNull.Value;
            }
            decimal number;
            if (Decimal.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, out number))
            {
                return number;
            }
            return value;
        }

        private OracleCommand CreateCommand(string sqlcommand, OracleConnection oracleConnection)
        {
            OracleCommand mcommand = new OracleCommand(sqlcommand, oracleConnection);
            // Binding by name lets each :Name in the text take its parameter wherever it appears,
            // whatever order the parameters were added in.
            mcommand.BindByName = true;
            foreach (KeyValuePair<string, object> macroParameter in m_MacroParameters)
            {
                mcommand.Parameters.Add(new OracleParameter(macroParameter.Key, macroParameter.Value));
            }
            return mcommand;
        }

        /// <summary>
        /// Any exception is caught and logged with the unrewritten command from m_SQLCommand, so a
        /// failure here does not skip closing the connection in SendOutput.
        /// </summary>
        private void RunBatchCommand(string sqlcommand, OracleConnection oracleConnection)
        {
            try
            {
                OracleCommand mcommand = CreateCommand(sqlcommand, oracleConnection);
                mcommand.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                OnLogError(String.Format("Failed to execute Oracle SQL command: {0}\r\nError:{1}", m_SQLCommand, ex.ToString()));
            }
        }

        private void RunRangeCommand(string sqlcommand, OracleConnection oracleConnection)
        {
            // Each pair runs as its own command inside its own try, so a failing pair is logged
            // and the remaining pairs still run.
            foreach (Tuple<int, string> variableResult in m_VariableRange)
            {
                try
                {
                    // Example: text "INSERT INTO t VALUES(\Value1, \Value2)" with pair (500,
                    // "3.25") becomes ":Value1, :Value2", with Value1 bound to 500 and Value2 to
                    // the decimal 3.25.
                    string commandToExecute = sqlcommand.Replace("\\Value1", ":Value1").Replace("\\Value2", ":Value2");
                    OracleCommand mcommand = CreateCommand(commandToExecute, oracleConnection);
                    // Parameters are added only for placeholders present, and the check is made on
                    // the text before rewriting.
                    if (sqlcommand.Contains("\\Value1"))
                    {
                        mcommand.Parameters.Add(new OracleParameter("Value1", variableResult.Item1));
                    }
                    if (sqlcommand.Contains("\\Value2"))
                    {
                        mcommand.Parameters.Add(new OracleParameter("Value2", ToParameterValue(variableResult.Item2)));
                    }
                    mcommand.ExecuteNonQuery();
                }
                catch (Exception ex)
                {
                    OnLogError(String.Format("Failed to execute Oracle SQL command: {0}\r\nError:{1}", m_SQLCommand, ex.ToString()));
                }
            }
        }

        public void SendOutput()
        {
            OracleConnection oracleConnection = null;
            m_SQLCommand = m_OracleConfig.SQLBackupCommand;
            try
            {
                oracleConnection = new OracleConnection(m_OracleConfig.ConnectionToken);
                if (oracleConnection.State != System.Data.ConnectionState.Open)
                {
                    oracleConnection.Open();
                }

                // Fix all the macros in this command
                string tmpCommand = m_SQLCommand;
                // Only macro numbers that actually appear in the command get bind values below.
                List<int> usedMacros = StringMethods.MacroVariableValueList(m_SQLCommand);
                // A fresh dictionary per call keeps bind values from an earlier SendOutput from
                // carrying over.
                m_MacroParameters = new Dictionary<string, object>();
                foreach (var macroReplacements in m_MacroReplace)
                {
                    string macroName = String.Format("MacroValue{0}", macroReplacements.Key.ToString());
                    // Every key in the dictionary is rewritten in the text, used or not. A number
                    // that prefixes a longer one is harmless: rewriting \MacroValue1 turns
                    // \MacroValue10 into :MacroValue10, which is already its bind name.
                    tmpCommand = tmpCommand.Replace("\\" + macroName, ":" + macroName);
                    if (usedMacros.Contains(macroReplacements.Key))
                    {
                        m_MacroParameters[macroName] = ToParameterValue(macroReplacements.Value);
                    }
                }

                // Now run the command on how it works
                if (m_VariableRange.Count == 0)
                {
                    // With no queued pairs the command runs once, carrying only the macro
                    // parameters.
                    RunBatchCommand(tmpCommand, oracleConnection);
                }
                else
                {
                    RunRangeCommand(tmpCommand, oracleConnection);
                }
            }
            catch (OracleException ae)
            {
                // Catches Oracle errors from opening the connection; errors while executing are
                // already caught inside the two run helpers.
                OnLogError(String.Format("Oracle Error code: {0}\r\nError while processing backup: {1}.\r\nException: {2}",
                            ae.ErrorCode, ae.Message, ae.ToString()));
            }
            finally
            {
                try
                {
                    // Close is attempted whenever a connection object was created, even if Open
                    // failed, and its own errors are logged rather than thrown.
                    if (oracleConnection != null)
                    {
                        oracleConnection.Close();
                    }
                }
                catch (OracleException ae)
                {
                    OnLogError(String.Format("Oracle Error code: {0}\r\nError while closing connection: {1}.\r\nException: {2}",
                            ae.ErrorCode, ae.Message, ae.ToString()));
                }
                catch (Exception ae)
                {
                    OnLogError(String.Format("Error attempting to disconnect from database. {0}\r\n", ae.Message));
                }
            }
        }
    }
}
