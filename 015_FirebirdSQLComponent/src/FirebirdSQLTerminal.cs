/*
 * Polls a Firebird database on a timer and reports connection status, tag values and threshold
 * values through one shared state machine. Loading settings builds the configuration, the poll
 * period and the state machine, and connecting starts the polling. Each poll opens a new
 * connection from the configured connection string and reports whether it connected. It then runs
 * each enabled tag's text as a SQL query and reports the first column of the first row, runs the
 * threshold queries and reports them as numbers, and closes the connection. Non-enterprise
 * installs process only the first ten tag entries and skip threshold tags entirely.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.CNCService.Plugins.State_Machines;
using System;
using FirebirdSql.Data.FirebirdClient;

namespace FirebirdSQLComponent
{
    public class FirebirdSQLTerminal : PollBasedTerminal
    {
        private FirebirdSQLConfig m_Configuration;
        /// <summary>
        /// This default machine is replaced in ProtocolLoadSettings, so isProtocolResponding reads
        /// this default until settings are loaded.
        /// </summary>
        private TagDeviceStateMachine m_TagDeviceMachine = new TagDeviceStateMachine();
        private FbConnection m_FirebirdSQLConnection = new FbConnection();

        public FirebirdSQLTerminal()
            : base()
        {

        }

        /// <summary>
        /// Only the Disconnected state counts as not responding, so error states such as
        /// ErrorConnectingToDevice still return true.
        /// </summary>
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
                // A new connection object is built from the connection string on every poll, and a
                // failure here is logged as a malformed connection string.
                m_FirebirdSQLConnection = new FbConnection(m_Configuration.ConnectionToken);
            }
            catch (Exception ex)
            {
                OnLogError("Connection string malformed. Check server name, database name, user name, and password.\r\nException: {0}", ex.ToString());
                // Every failure before the queries follows the same pattern: move the machine to
                // an error state, forward the returned update text, and end the poll so no queries
                // run.
                update = m_TagDeviceMachine.ChangeStateTo(MachineState.ErrorConnectingToDevice);
                OnMessageReceived(update);
                return;
            }
            try
            {
                m_FirebirdSQLConnection.Open();
            }
            catch (FbException ex)
            {
                OnLogError("Firebird Error code: {0}\r\nError while opening connection: {1}.\r\nException: {2}", ex.ErrorCode, ex.Message, ex.ToString());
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

            // Open can return without throwing but leave the connection not open, and that case is
            // reported as Disconnected.
            if (m_FirebirdSQLConnection.State != System.Data.ConnectionState.Open)
            {
                update = m_TagDeviceMachine.ChangeStateTo(MachineState.Disconnected);
                OnMessageReceived(update);
                return;
            }

            if (m_FirebirdSQLConnection.State == System.Data.ConnectionState.Open)
            {
                update = m_TagDeviceMachine.ChangeStateTo(MachineState.Connected);
                OnMessageReceived(update);
            }

            // Both query passes share the connection opened above, so they must run before Close.
            ProcessTagRequests();
            ProcessThresholdTagRequests();
            try
            {
                m_FirebirdSQLConnection.Close();
            }
            catch (FbException ex)
            {
                OnLogError("Firebird Error code: {0}\r\nError while closing connection: {1}.\r\nException: {2}", ex.ErrorCode, ex.Message, ex.ToString());
                // A failure to close is only logged, and the Connected state reported earlier
                // stays in place until the next poll.
                return;
            }
            catch (Exception ex)
            {
                OnLogError("Error attempting to disconnect from database. {0}\r\n", ex.Message);
                return;
            }
        }

        /// <summary>
        /// ProcessTagRequests and ProcessThresholdTagRequests index the configuration entries and
        /// the state machine's states with the same position, so both are rebuilt here from the
        /// same configuration. The method returns true on every path that does not throw.
        /// </summary>
        protected override bool ProtocolLoadSettings(DeviceConfig deviceConfig)
        {
            /* Load this component's specific configuration */
            m_Configuration = new FirebirdSQLConfig(ref deviceConfig);

            /* Load the common settings */
            PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();
            m_TagDeviceMachine = new TagDeviceStateMachine(ref m_Configuration.ConnectionStatusConfiguration, ref m_Configuration.TagConfiguration, ref m_Configuration.ThresholdConfiguration);

            // This check only logs the problem; the tags stay enabled, and the poll code enforces
            // the limits.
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

            // For example, an enabled tag with Index 12 is logged on a non-enterprise install,
            // while one with Index 5 is not; every enabled threshold tag is logged.
            foreach (var tag in m_Configuration.TagConfiguration.Entries)
            {
                if (tag.Index >= 11 && tag.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Tag: '{0}' - {1}", tag.Index, tag.Tag);
                }
            }

            foreach (var thresholdTag in m_Configuration.ThresholdConfiguration.Entries)
            {
                if (thresholdTag.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Threshold Tag: '{0}' - {1}", thresholdTag.Index, thresholdTag.Tag);
                }
            }
        }

        private void ProcessTagRequests()
        {
            for (int i = 0; i < m_Configuration.TagConfiguration.Entries.Count; ++i)
            {
                /* If the index for the tag is higher than the eleventh tag & this is not an enterprise install, ignore the tag */
                if (i >= 10 && !isEnterprise())
                {
                    // Because the loop uses return rather than continue, a non-enterprise install
                    // processes positions 0 through 9 and stops at position 10.
                    return;
                }

                string value;
                /* If there is no tag, no reason to query the DB */
                string tag = this.m_Configuration.TagConfiguration[(uint)i].Tag;
                // An empty query or a disabled tag is skipped without sending any update, so its
                // last reported value stays as it was.
                if (string.IsNullOrEmpty(tag) || !m_TagDeviceMachine.TagStates[i].Enabled) { continue; }

                FbDataReader reader = null;

                try
                {
                    FbCommand cmd = new FbCommand(tag, m_FirebirdSQLConnection);
                    reader = cmd.ExecuteReader();

                    // If there are no rows, the value is empty. A SQL NULL comes back as DBNull,
                    // whose text is also empty, so it gives the same result.
                    if (!reader.Read())
                    {
                        value = string.Empty;
                    }
                    else
                    {
                        var dbResult = reader.GetValue(0);

                        if (dbResult == null)
                        {
                            value = string.Empty;
                        }
                        else
                        {
                            value = dbResult.ToString();
                        }
                    }
                }
                catch (Exception ex)
                {
                    // If a query fails, the error is logged and no update is sent for that tag.
                    // The finally block still closes the reader.
                    OnLogError("Failed to read query: {0}\r\nError:{1}", tag, ex.ToString());
                    continue;
                }
                finally
                {
                    if (reader != null)
                    {
                        reader.Close();
                    }
                }

                // The position i identifies the tag to the state machine, and the returned update
                // text is forwarded.
                var update = m_TagDeviceMachine.ChangeTagStateTo(i, value);
                OnMessageReceived(update);
            }
        }

        /// <summary>
        /// Each threshold query's first column is read as text, parsed as a double, and passed to
        /// the state machine by position.
        /// </summary>
        private void ProcessThresholdTagRequests()
        {
            /* Threshold tags are always the 12th - 18th tags, if this is not an enterprise install, ignore those tags */
            if (!isEnterprise())
            {
                return;
            }

            for (int i = 0; i < this.m_Configuration.ThresholdConfiguration.Entries.Count; ++i)
            {
                string value;
                /* If there is no tag, no reason to query the DB */
                string tag = this.m_Configuration.ThresholdConfiguration[(uint)i].Tag;
                if (string.IsNullOrEmpty(tag) || !m_TagDeviceMachine.ThresholdStates[i].Enabled) { continue; }

                FbDataReader reader = null;

                try
                {
                    FbCommand cmd = new FbCommand(tag, m_FirebirdSQLConnection);
                    reader = cmd.ExecuteReader();
                    // The result of Read is ignored, so a query that returns no rows makes
                    // GetString throw, and it is logged like a failed query.
                    reader.Read();
                    value = reader.GetString(0);
                }
                catch (Exception ex)
                {
                    OnLogError("Failed to read query: {0}\r\nError:{1}", tag, ex.ToString());
                    continue;
                }
                finally
                {
                    if (reader != null)
                    {
                        reader.Close();
                    }
                }

                /* Parse the value of the tag returned and convert it into a double */
                double thresholdValue;
                // Text such as "12.5" parses to 12.5 using the current culture. Text such as "abc"
                // is logged and the threshold is skipped for this poll.
                if (!double.TryParse(value, out thresholdValue))
                {
                    var message = string.Format("Error when attempting to process threshold value. Tag {0} has a value of '{1}' which is not a number.", tag, value);
                    OnLogError(message);
                    continue;
                }

                // The parsed number, not the text, reaches the threshold state at the same
                // position i.
                var update = m_TagDeviceMachine.ChangeThresholdStateTo(i, thresholdValue);
                OnMessageReceived(update);
            }
        }
    }
}
