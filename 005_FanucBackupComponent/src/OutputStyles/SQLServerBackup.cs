/*
 * Sends backup values to SQL Server by running a configured command template, either once or once
 * per collected variable. SendOutput opens a connection from the configuration's connection
 * string. It then rewrites \MacroValueN placeholders as @MacroValueN parameters, using the map
 * given to SetMacroReplace, and keeps them in m_MacroParameters for the helpers that run the
 * commands. With no variables the template runs once; otherwise it runs per variable with \Value1
 * and \Value2 bound to the number and value. Failed commands are logged and skipped, and the
 * connection is closed in a finally block.
 */
using Predator.CNCService.Plugins;
using Predator.Strings;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace FanucBackupComponent.OutputStyles
{
    public class SQLServerBackup : IBackup
    {
        private FanucBackupComponent.Configuration.SQLServerBackupConfig m_SQLServerConfig;
        /// <summary>
        /// Maps macro number to value text. It must be set through SetMacroReplace before
        /// SendOutput, because SendOutput enumerates it, and a null map throws a
        /// NullReferenceException that the SqlException handler does not catch.
        /// </summary>
        private Dictionary<int, string> m_MacroReplace;
        /// <summary>
        /// Maps parameter name to value for the current send. SendOutput replaces it whole, so
        /// names from an earlier send are not carried over.
        /// </summary>
        private Dictionary<string, object> m_MacroParameters = new Dictionary<string, object>();
        /// <summary>
        /// The raw command template, refreshed from configuration by GetMacroReplaceList and
        /// SendOutput; error messages show this template rather than the rewritten text.
        /// </summary>
        private string m_SQLCommand;
        public event EventHandler<ReportingEventArgs> MessageReceived;
        public event EventHandler<ReportingEventArgs> LogError;
        public event EventHandler<ReportingEventArgs> LogTraceError;
        
        public void SetMacroReplace(Dictionary<int, string> macroReplace)
        {
            m_MacroReplace = macroReplace;
        }
        public List<int> GetMacroReplaceList()
        {
            // Reads the template again, so the numbers returned match what SendOutput will use as
            // long as the configuration is unchanged.
            m_SQLCommand = m_SQLServerConfig.SQLBackupCommand;
            var macroReplaceList =
                StringMethods.MacroVariableValueList(m_SQLCommand);
            return macroReplaceList;
        }
        private void OnLogError(string message)
        {
            if (LogError != null)
            {
                LogError(this, new ReportingEventArgs(message));
            }
        }
        private void OnLogMessage(string message)
        {
            if (MessageReceived != null)
            {
                MessageReceived(this, new ReportingEventArgs(message));
            }
        }
        private void OnLogTrace(string message)
        {
            if (LogTraceError != null)
            {
                LogTraceError(this, new ReportingEventArgs(message));
            }
        }

        private List<Tuple<int, string>> m_VariableRange = new List<Tuple<int,string>>();
        public SQLServerBackup(ref FanucBackupComponent.Configuration.SQLServerBackupConfig config)
        {
            m_SQLServerConfig = config;
        }
        public void AddVariableRange(List<Tuple<int, string>> rangeResults)
        {
            m_VariableRange.AddRange(rangeResults);
        }
        public void ClearVariables()
        {
            m_VariableRange = new List<Tuple<int, string>>();
        }

        private void AddMacroParameters(SqlCommand command)
        {
            // Every command gets the full macro parameter set, including names its text may not
            // use.
            foreach (var parameter in m_MacroParameters)
            {
                command.Parameters.AddWithValue(parameter.Key, parameter.Value);
            }
        }

        /// <summary>
        /// Runs the rewritten template once. A failure is logged and swallowed, so SendOutput still
        /// closes the connection normally.
        /// </summary>
        private void RunBatchCommand(string sqlcommand, SqlConnection sqlConnection)
        {
            try
            {
                SqlCommand command = new SqlCommand(sqlcommand, sqlConnection);
                AddMacroParameters(command);
                command.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                OnLogError(string.Format(
                    "Failed to execute SQL command: {0}\r\nError:{1}", m_SQLCommand, ex.ToString()));
            }
        }

        /// <summary>
        /// Runs one command per variable in list order, each in its own try, so a failing row is
        /// logged and the remaining rows still run.
        /// </summary>
        private void RunRangeCommand(string sqlcommand, SqlConnection sqlConnection)
        {
            foreach (var var in m_VariableRange)
            {
                try
                {
                    var backupValue = var.Item2;
                    object backupParameter = backupValue;
                    // The text NaN becomes a database NULL; any other value is sent as a string
                    // and converted by the server.
                    if (backupValue == "NaN") { backupParameter = DBNull.Value; }
                    // Only the leading backslash becomes @, turning the template's \Value1 and
                    // \Value2 into parameter names.
                    var actualCommand = sqlcommand.Replace("\\Value1", "@Value1").Replace("\\Value2", "@Value2");
                    SqlCommand command = new SqlCommand(actualCommand, sqlConnection);
                    AddMacroParameters(command);
                    command.Parameters.AddWithValue("@Value1", var.Item1);
                    command.Parameters.AddWithValue("@Value2", backupParameter);
                    command.ExecuteNonQuery();
                }
                catch (Exception ex)
                {
                    OnLogError(string.Format(
                    "Failed to execute SQL command: {0}\r\nError:{1}", m_SQLCommand, ex.ToString()));
                }
            }
        }

        public void SendOutput()
        {
            SqlConnection sqlConnection = null;
            m_SQLCommand = m_SQLServerConfig.SQLBackupCommand;
            try
            {
                // The connection string comes from SQLServerBackupConfig. Failures that raise
                // SqlException are logged by the handler below, while other exception types
                // propagate after the finally block runs.
                sqlConnection =
                        new SqlConnection(m_SQLServerConfig.ConnectionToken);
                if (sqlConnection.State != ConnectionState.Open)
                {
                    sqlConnection.Open();
                }
                var sqlcommand = m_SQLCommand;
                string reg;
                var macroParameters = new Dictionary<string, object>();
                foreach (var kvp in m_MacroReplace)
                {
                    reg = kvp.Value;
                    object parameterValue = reg;
                    // NaN is bound as DBNull; reg is set to NULL only so the trace line shows what
                    // is sent.
                    if (reg == "NaN") { reg = "NULL"; parameterValue = DBNull.Value; }
                    var parameterName = string.Format("@MacroValue{0}", kvp.Key);
                    // Swapping only the backslash for @ makes dictionary order irrelevant. With
                    // keys 1 and 12, replacing \MacroValue1 first turns \MacroValue12 into
                    // @MacroValue12, which is already the name bound for key 12.
                    sqlcommand = sqlcommand.Replace(string.Format("\\MacroValue{0}", kvp.Key), parameterName);
                    macroParameters[parameterName] = parameterValue;
                    OnLogTrace(string.Format("key: {0}, value: {1}", kvp.Key, reg));
                }
                m_MacroParameters = macroParameters;
                // No variables means a single run with only the macro parameters; the return still
                // passes through the finally block.
                if (m_VariableRange.Count == 0)
                {
                    RunBatchCommand(sqlcommand, sqlConnection);
                    return;
                }
                RunRangeCommand(sqlcommand, sqlConnection);
            }
            catch (SqlException ex)
            {
                OnLogError(
                string.Format("SQL Error code: {0}\r\nError while processing backup: {1}.\r\nException: {2}", ex.ErrorCode, ex.Message, ex.ToString()));
            }
            finally
            {
                // Closing has its own handlers, so a failure here is logged rather than replacing
                // an exception already leaving the try.
                try
                {
                    if (sqlConnection != null)
                    {
                        sqlConnection.Close();
                    }
                }
                catch (SqlException ex)
                {
                    OnLogError(
                        string.Format("SQL Error code: {0}\r\nError while closing connection: {1}.\r\nException: {2}", ex.ErrorCode, ex.Message, ex.ToString()));
                }
                catch (Exception ex)
                {
                    OnLogError(
                        string.Format("Error attempting to disconnect from database. {0}\r\n", ex.Message));
                }
            }
        }
    }
}
