/*
 * Writes backup data into a Microsoft Access database over ODBC, using the SQL template from
 * AccessBackupConfig. Callers pass macro values to SetMacroReplace and may add variable-number and
 * value pairs with AddVariableRange. SendOutput then opens a connection, replaces the \MacroValueN
 * placeholders, and runs the command once, or once per pair when pairs exist. ODBC failures are
 * reported through LogError instead of being thrown. Pairs accumulate across calls until
 * ClearVariables resets the list.
 */
using FanucBackupComponent.Configuration;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Odbc;
using System.Linq;
using Predator.Strings;

namespace FanucBackupComponent.OutputStyles
{
    public class AccessBackup : IBackup
    {
        AccessBackupConfig m_AccessConfig = null;
        /// <summary>
        /// Maps a macro number to its text value; it starts null, so SetMacroReplace must be called
        /// before SendOutput, which iterates it.
        /// </summary>
        Dictionary<int, string> m_MacroReplace = null;
        /// <summary>
        /// Pairs of variable number and value; when non-empty, SendOutput runs the template once
        /// per pair.
        /// </summary>
        private List<Tuple<int, string>> m_VariableRange = new List<Tuple<int, string>>();
        string m_SQLCommand;

        public void SetMacroReplace(Dictionary<int, string> macroReplace)
        {
            m_MacroReplace = macroReplace;
        }

        /// <summary>
        /// Refreshes m_SQLCommand from config, then returns the macro numbers that StringMethods
        /// finds in the template.
        /// </summary>
        public List<int> GetMacroReplaceList()
        {
            m_SQLCommand = m_AccessConfig.SQLBackupCommand;
            List<int> variable = StringMethods.MacroVariableValueList(m_SQLCommand);
            return variable;
        }

        public AccessBackup(ref AccessBackupConfig config)
        {
            m_AccessConfig = config;
        }

        /// <summary>
        /// Appends rather than replaces, so pairs build up until ClearVariables is called.
        /// </summary>
        public void AddVariableRange(List<Tuple<int, string>> rangeResults)
        {
            m_VariableRange.AddRange(rangeResults);
        }

        public void ClearVariables()
        {
           m_VariableRange = new List<Tuple<int, string>>();
        }

        #region Events

        public event EventHandler<ReportingEventArgs> MessageReceived;
        public event EventHandler<ReportingEventArgs> LogError;
        public event EventHandler<ReportingEventArgs> LogTraceError;

        /// <summary>
        /// Copies the handler to a local so a subscriber removed between the null check and the
        /// call can't cause a null invoke.
        /// </summary>
        private void OnLogError(string message)
        {
            var handler = LogError;
            if (handler != null)
            {
                handler(this, new ReportingEventArgs(message));
            }
        }

        private void OnLogMessage(string message)
        {
            var handler = MessageReceived;
            if (handler != null)
            {
                handler(this, new ReportingEventArgs(message));
            }
        }

        private void OnLogTrace(string message)
        {
            EventHandler<ReportingEventArgs> handler = LogTraceError;
            if (handler != null)
            {
                handler(this, new ReportingEventArgs(message));
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Runs the fully substituted command once; an exception is logged with the template
        /// m_SQLCommand and not rethrown.
        /// </summary>
        private void RunBatchCommand(string sqlcommand, OdbcConnection odbcConnection)
        {
            try
            {
                OdbcCommand odbcCommand = new OdbcCommand(sqlcommand, odbcConnection);
                odbcCommand.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                OnLogError(String.Format("Failed to execute Access SQL command: {0}\r\nError:{1}", m_SQLCommand, ex.ToString()));
            }
        }

        /// <summary>
        /// For each pair, \Value1 becomes the number and \Value2 the value, with NaN written as
        /// NULL; a failing pair is logged and the loop goes on. Example: template INSERT ...
        /// VALUES(\Value1,\Value2) with pair (5,"NaN") runs INSERT ... VALUES(5,NULL).
        /// </summary>
        private void RunRangeCommand(string sqlcommand, OdbcConnection odbcConnection)
        {
            string Value2; string SqlCommandString;
            OdbcCommand odbcCommand;
            foreach (var valuepairs in m_VariableRange)
            {
                try
                {
                    Value2 = valuepairs.Item2;
                    if (Value2 == "NaN")
                    {
                        Value2 = "NULL";
                    }
                    SqlCommandString = sqlcommand.Replace(@"\Value1", valuepairs.Item1.ToString()).Replace(@"\Value2", Value2);
                    odbcCommand = new OdbcCommand(SqlCommandString, odbcConnection);
                    odbcCommand.ExecuteNonQuery();
                }
                catch(Exception ex)
                {
                    OnLogError(String.Format("Failed to execute Access SQL command: {0}\r\nError:{1}", m_SQLCommand, ex.ToString()));
                }
            }
        }
        #endregion
        public void SendOutput()
        {
            OdbcConnection odbcConnection = null;
            m_SQLCommand = m_AccessConfig.SQLBackupCommand;
            try
            {
                odbcConnection = new OdbcConnection(m_AccessConfig.ConnectionToken);
                if (odbcConnection.State != ConnectionState.Open)
                {
                    odbcConnection.Open();
                }
                string SqlCommandString = m_SQLCommand;
                string Value;
                // Longest keys first, so that with keys 1 and 12, \MacroValue12 is replaced before
                // \MacroValue1 could match its prefix and leave a stray "2".
                foreach (var entry in m_MacroReplace.OrderByDescending(e => e.Key.ToString().Length))
                {
                    Value = entry.Value;
                    // NaN is written as SQL NULL.
                    if (Value == "NaN")
                    {
                        Value = "NULL"; 
                    }
                    SqlCommandString = SqlCommandString.Replace(String.Format(@"\MacroValue{0}", entry.Key.ToString()), Value);
                }
                // With no pairs the template runs once.
                if (m_VariableRange.Count == 0)
                {     
                    RunBatchCommand(SqlCommandString, odbcConnection);
                }
                else
                {
                    RunRangeCommand(SqlCommandString, odbcConnection);
                }
            }
            catch (OdbcException ex)
            {
                // Only ODBC errors are caught here; other exception types reach the caller after
                // the finally block has closed the connection.
                OnLogError(String.Format("Access Error code: {0}\r\nError while processing backup: {1}.\r\nException: {2}", ex.ErrorCode, ex.Message, ex));
            }
            finally
            {
                // Close errors are logged, not thrown, so they can't replace an exception already
                // under way.
                try
                {
                    if (odbcConnection != null)
                    {
                        odbcConnection.Close();
                    }
                }
                catch (OdbcException ex)
                {
                    OnLogError(String.Format("Access Error code: {0}\r\nError while closing connection: {1}.\r\nException: {2}", ex.ErrorCode, ex.Message, ex));
                }
                catch (Exception ex)
                {
                    OnLogError(String.Format("Error attempting to disconnect from database. {0}\r\n", ex.Message));
                }
            }
        }
    }
 }
