using System;
using System.Data;
using System.Data.Common;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.State_Machines;

namespace Predator.CNCService.Plugins.Standard_Terminals
{
    /// <summary>
    /// Poll-based database terminal (009 SQL Server, 031 Oracle): each poll opens a fresh connection, queries every
    /// enabled tag and threshold tag, reports status through the tag device state machine, then closes the
    /// connection. A plug-in's terminal loads its config class through LoadSettings(connectionToken, ...) and gives
    /// its client's connection and the error code text of its client's exception type.
    /// </summary>
    public abstract class DatabaseTerminal<TException> : PollBasedTerminal where TException : DbException
    {
        private Func<string> m_ConnectionToken;
        private TagConfig m_TagConfiguration;
        private ThresholdTagConfig m_ThresholdConfiguration;
        private TagDeviceStateMachine m_TagDeviceMachine = new TagDeviceStateMachine();
        private DbConnection m_Connection;

        /// <summary>The plug-in's client connection for <paramref name="connectionToken"/>.</summary>
        protected abstract DbConnection NewConnection(string connectionToken);

        /// <summary>The first line of a client error, e.g. "SQL Server Error code: 0".</summary>
        protected abstract string ErrorCode(TException ex);

        protected override bool isProtocolResponding()
        {
            if (m_TagDeviceMachine.StatusState.CurrentState == MachineState.Disconnected)
            {
                return false;
            }
            else
            {
                return true;
            }
        }

        protected override void ProtocolPoll()
        {
            string update;

            try
            {
                m_Connection = NewConnection(m_ConnectionToken());
            }
            catch (Exception ex)
            {
                OnLogError("Connection string malformed. Check server name, database name, user name, and password.\r\nException: {0}", ex.ToString());
                update = m_TagDeviceMachine.ChangeStateTo(MachineState.ErrorConnectingToDevice);
                OnMessageReceived(update);
                return;
            }
            try
            {
                m_Connection.Open();
            }
            catch (TException ex)
            {
                OnLogError("{0}\r\nError while opening connection: {1}.\r\nException: {2}", ErrorCode(ex), ex.Message, ex.ToString());
                update = m_TagDeviceMachine.ChangeStateTo(MachineState.ErrorConnectingToDevice);
                OnMessageReceived(update);
                return;
            }
            catch (Exception ex)
            {
                OnLogError("Error while opening connection.\r\nException: {0}", ex.ToString());
                update = m_TagDeviceMachine.ChangeStateTo(MachineState.ErrorConnectingToDevice);
                OnMessageReceived(update);
                return;
            }

            if (m_Connection.State != ConnectionState.Open)
            {
                update = m_TagDeviceMachine.ChangeStateTo(MachineState.Disconnected);
                OnMessageReceived(update);
                return;
            }

            update = m_TagDeviceMachine.ChangeStateTo(MachineState.Connected);
            OnMessageReceived(update);

            ProcessTagRequests();
            ProcessThresholdTagRequests();
            try
            {
                m_Connection.Close();
            }
            catch (TException ex)
            {
                OnLogError("{0}\r\nError while closing connection: {1}.\r\nException: {2}", ErrorCode(ex), ex.Message, ex.ToString());
            }
            catch (Exception ex)
            {
                OnLogError("Error attempting to disconnect from database. {0}\r\n", ex.Message);
            }
        }

        /// <summary>Takes the plug-in's config sections; <paramref name="connectionToken"/> gives its connection token.</summary>
        protected bool LoadSettings(Func<string> connectionToken, ConnectionStatusConfig connectionStatus, TagConfig tags, ThresholdTagConfig thresholds, PollSpeedConfig pollTimers)
        {
            m_ConnectionToken = connectionToken;
            m_TagConfiguration = tags;
            m_ThresholdConfiguration = thresholds;

            PollTimeoutInMilliSeconds = pollTimers.GetPollPreferenceInMilliseconds();
            m_TagDeviceMachine = new TagDeviceStateMachine(ref connectionStatus, ref tags, ref thresholds);

            EnterpriseFeatureLogging();

            return true;
        }

        protected override bool ProtocolConnect()
        {
            StartPolling();
            return true;
        }

        protected override bool ProtocolDisconnect()
        {
            StopPolling();
            return true;
        }

        private void EnterpriseFeatureLogging()
        {
            if (isEnterprise())
            {
                return;
            }

            foreach (var tag in m_TagConfiguration.Entries)
            {
                if (tag.Index >= 10 && tag.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Tag: '{0}' - {1}", tag.Index, tag.Tag);
                }
            }

            foreach (var thresholdTag in m_ThresholdConfiguration.Entries)
            {
                if (thresholdTag.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Threshold Tag: '{0}' - {1}", thresholdTag.Index, thresholdTag.Tag);
                }
            }
        }

        /// <summary>
        /// The first column of the first row is the tag's value; no row or NULL is empty. Without enterprise
        /// only the first ten tags are queried.
        /// </summary>
        private void ProcessTagRequests()
        {
            for (int i = 0; i < m_TagConfiguration.Entries.Count; ++i)
            {
                if (i >= 10 && !isEnterprise())
                {
                    return;
                }

                string value;
                /* If there is no tag, no reason to query the DB */
                string tag = m_TagConfiguration[(uint)i].Tag;
                if (string.IsNullOrEmpty(tag) || !m_TagDeviceMachine.TagStates[i].Enabled) { continue; }

                if (!TryQuery(tag, FirstValue, out value)) { continue; }

                OnMessageReceived(m_TagDeviceMachine.ChangeTagStateTo(i, value));
            }
        }

        /// <summary>
        /// Threshold queries run only with enterprise; a value that is not a number is logged and skipped.
        /// </summary>
        private void ProcessThresholdTagRequests()
        {
            if (!isEnterprise())
            {
                return;
            }

            for (int i = 0; i < m_ThresholdConfiguration.Entries.Count; ++i)
            {
                string value;
                /* If there is no tag, no reason to query the DB */
                string tag = m_ThresholdConfiguration[(uint)i].Tag;
                if (string.IsNullOrEmpty(tag) || !m_TagDeviceMachine.ThresholdStates[i].Enabled) { continue; }

                if (!TryQuery(tag, FirstValue, out value)) { continue; }

                /* Parse the value of the tag returned and convert it into a double */
                double thresholdValue;
                if (!double.TryParse(value, out thresholdValue))
                {
                    OnLogError(string.Format("Error when attempting to process threshold value. Tag {0} has a value of '{1}' which is not a number.", tag, value));
                    continue;
                }

                OnMessageReceived(m_TagDeviceMachine.ChangeThresholdStateTo(i, thresholdValue));
            }
        }

        private static string FirstValue(DbDataReader reader)
        {
            if (!reader.Read())
            {
                return string.Empty;
            }
            object dbResult = reader.GetValue(0);
            return dbResult == null ? string.Empty : dbResult.ToString();
        }

        /// <summary>Runs the tag's query and reads its value with <paramref name="read"/>; a failure is logged and gives false.</summary>
        private bool TryQuery(string tag, Func<DbDataReader, string> read, out string value)
        {
            DbDataReader reader = null;
            try
            {
                DbCommand command = m_Connection.CreateCommand();
                command.CommandText = tag;
                reader = command.ExecuteReader();
                value = read(reader);
                return true;
            }
            catch (Exception ex)
            {
                OnLogError("Failed to read query: {0}\r\nError:{1}", tag, ex.ToString());
                value = null;
                return false;
            }
            finally
            {
                if (reader != null)
                {
                    reader.Close();
                }
            }
        }
    }
}
