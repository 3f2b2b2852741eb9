using System;
using System.Data;
using System.Data.Odbc;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;

namespace AccessComponent
{
    public class AccessTerminal : PollBasedTerminal
    {
        private AccessConfig m_Configuration;
        private TagDeviceStateMachine m_TagDeviceMachine = new TagDeviceStateMachine();

        //Uses the ODBC namespace in .NET (ref. namespace System.Data.Odbc)
        private OdbcConnection m_ODBCConnection = new OdbcConnection();

        public AccessTerminal()
        {
        }

        /// <summary>
        /// Test status of the terminal.
        /// </summary>
        protected override bool isProtocolResponding()
        {
            if (m_TagDeviceMachine.StatusState.CurrentState == MachineState.PollingDeviceNotConnected)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Periodically poll the terminal.
        /// </summary>
        protected override void ProtocolPoll()
        {
            string message;

            //Init Database References
            try
            {
                // A new connection is built every poll from the configured connection string, so
                // changes to the connection string take effect on the next poll.
                m_ODBCConnection = new OdbcConnection(m_Configuration.ConnectionToken);
            }
            catch (Exception ex)
            {
                OnLogError("Connection string malformed.\r\nException: {0}", ex.ToString());
                // A malformed connection string ends the poll before any query runs; the state
                // machine reports a connecting error instead of leaving the last state in place.
                message = m_TagDeviceMachine.ChangeStateTo(MachineState.DeviceConnectingError);
                OnMessageReceived(message);
                return;
            }

            //Open the Connection
            try
            {
                m_ODBCConnection.Open();
            }
            catch (OdbcException oex)
            {
                OnLogError("ODBC Error code: {0}\r\nError while opening connection: {1}.\r\nCheck database file name, user name, and password.\r\nException: {2}", oex.ErrorCode, oex.Message, oex.ToString());

                message = m_TagDeviceMachine.ChangeStateTo(MachineState.DeviceConnectingError);
                OnMessageReceived(message);
                return;
            }
            catch (Exception ex)
            {
                OnLogError("Error while opening connection.\r\nException: {0}", ex.ToString());
                message = m_TagDeviceMachine.ChangeStateTo(MachineState.DeviceConnectingError);
                OnMessageReceived(message);
                return;
            }

            //Check the connection state.
            if (m_ODBCConnection.State != ConnectionState.Open)
            {
                // Reached only if Open returned without throwing but the state is not Open;
                // isProtocolResponding reports false only for this state, not for the error
                // states.
                message = m_TagDeviceMachine.ChangeStateTo(MachineState.PollingDeviceNotConnected);
                OnMessageReceived(message);
                return;
            }

            //else Open Connected State
            if (m_ODBCConnection.State == ConnectionState.Open)
            {
                message = m_TagDeviceMachine.ChangeStateTo(MachineState.PollingDeviceConnected);
                OnMessageReceived(message);
            }

            //Run Tag Queries. May be left unconfigured if not useful for you. Remove the following line if it is unneeded.
            this.ProcessTagRequests();

            //Run Threshold Queries. May be left unconfigured if not useful for you. Remove the following line if it is unneeded.
            this.ProcessThresholdTagRequests();

            //Close the Connection
            try
            {
                // The connection is closed only when every step above returned normally; the early
                // returns above leave nothing open because they happen before or during Open.
                m_ODBCConnection.Close();
            }
            catch (OdbcException oex)
            {
                OnLogError("ODBC Error code: {0}\r\nError while closing connection: {1}.\r\nException: {2}", oex.ErrorCode, oex.Message, oex.ToString());
                // A close failure is reported after the tag and threshold messages for this poll
                // have already been sent.
                message = m_TagDeviceMachine.ChangeStateTo(MachineState.DeviceDisconnectError);
                OnMessageReceived(message);
                return;
            }
            catch (Exception ex)
            {
                OnLogError("Error attempting to disconnect from database. {0}\r\n", ex.Message);
                message = m_TagDeviceMachine.ChangeStateTo(MachineState.DeviceDisconnectError);
                OnMessageReceived(message);
                return;
            }
        }

        /// <summary>
        /// Load settings.
        /// </summary>
        protected override bool ProtocolLoadSettings(DeviceConfig deviceConfig)
        {
            // Settings replace the configuration and the state machine wholesale, so any tag or
            // threshold state from the previous configuration is discarded.
            m_Configuration = new AccessConfig(ref deviceConfig);
            // The poll interval comes from the configuration, so it must be set before polling
            // starts in ProtocolConnect.
            PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();

            //Insert Task specific setup to the state machine object, in the case of a polling operation that is the Tag Configuration set.
            m_TagDeviceMachine = new TagDeviceStateMachine(ref m_Configuration.ConnectionStatusConfiguration, ref m_Configuration.TagConfiguration, ref m_Configuration.ThresholdTagConfiguration);

            // Runs after the configuration is loaded because it walks the tag and threshold
            // entries.
            this.EnterpriseFeatureLogging();
            return true;
        }

        /// <summary>
        /// Connect.
        /// </summary>
        protected override bool ProtocolConnect()
        {
            StartPolling();
            return true;
        }

        /// <summary>
        /// Disconnect.
        /// </summary>
        protected override bool ProtocolDisconnect()
        {
            StopPolling();
            return true;
        }

        private void EnterpriseFeatureLogging()
        {
            // Only logs; the tag loop still runs every enabled entry on a non-enterprise install,
            // while threshold queries are skipped by ProcessThresholdTagRequests.
            if (isEnterprise() == false)
            {
                foreach (TagEntryConfig ent in m_Configuration.TagConfiguration.Entries)
                {
                    // Tag entries with Index 11 and above are the extra tags reserved for
                    // enterprise installs; lower indexes are logged for nothing here.
                    if (ent.Index >= 11 && ent.Enabled == true)
                    {
                        OnLogError("Enterprise feature enabled on non-enterprise install: Tag: '{0}' - {1}", ent.Index, ent.Tag);
                    }
                }
                foreach (ThresholdTagEntryConfig ent in m_Configuration.ThresholdTagConfiguration.Entries)
                {
                    if (ent.Enabled == true)
                        OnLogError("Enterprise feature enabled on non-enterprise install: Threshold Tag: '{0}' - {1}", ent.Index, ent.Tag);
                }
            }
        }

        private void ProcessTagRequests()
        {
            for (int i = 0; i < m_Configuration.TagConfiguration.Entries.Count; i++)
            {
                string result;
                // Entries are reached by position i, and the same i indexes TagStates, so the
                // configuration entries and the state machine's tag states must stay in the same
                // order and count.
                string query = m_Configuration.TagConfiguration[(uint)i].Tag.Trim();

                if (string.IsNullOrEmpty(query) == false && m_TagDeviceMachine.TagStates[i].Enabled == true)
                {
                    OdbcDataReader reader = null;

                    //Read a result from the database.
                    try
                    {
                        OdbcCommand cmd = new OdbcCommand(query, m_ODBCConnection);
                        reader = cmd.ExecuteReader();

                        // Call Read before accessing data. 
                        if (reader.Read())
                        {
                            object rawData = reader.GetValue(0);
                            // A database NULL comes back as DBNull rather than null, so it becomes
                            // the string form of DBNull and not the empty-string branch.
                            if (rawData == null)
                                result = string.Empty;
                            else
                                result = rawData.ToString();
                        }
                        else
                            result = "";
                    }
                    catch (Exception ex)
                    {
                        OnLogError("Failed to read query: {0}\r\nError:{1}", query, ex.ToString());
                        // A failed query skips only this entry; the message for it is not sent and
                        // the previous state for that tag is kept.
                        continue;
                    }
                    finally
                    {
                        // Always close the reader, make sure it executes.
                        if (reader != null)
                            reader.Close();
                    }

                    //Change state of machine to whatever it was seen as...
                    string message = m_TagDeviceMachine.ChangeTagStateTo(i, result);

                    //This is evaluated above in the isProtocolResponding() function...
                    //POLLED type terminals derive from PollBasedTerminal... The PollBasedTerminal makes the assertion "OnMessageReceived(message)" is sufficient in order to relay the communications state due to polling is successful, messages are seen, etc. Hence its the only programmatic difference between PollBasedTerminal and PushBasedTerminals...
                    OnMessageReceived(message);
                }
            }
        }

        private void ProcessThresholdTagRequests()
        {
            string result;
            // Threshold queries run only on enterprise installs; otherwise they are silently
            // skipped here and only reported once at load time.
            if (isEnterprise() == true)
            {
                for (int i = 0; i < m_Configuration.ThresholdTagConfiguration.Entries.Count; i++)
                {
                    string query = m_Configuration.ThresholdTagConfiguration[(uint)i].Tag.Trim();

                    if (string.IsNullOrEmpty(query) == false && m_TagDeviceMachine.ThresholdStates[i].Enabled == true)
                    {
                        OdbcDataReader reader = null;

                        //Read a result from the database.
                        try
                        {
                            OdbcCommand cmd = new OdbcCommand(query, m_ODBCConnection);
                            reader = cmd.ExecuteReader();
                            // The return of Read is not checked, so an empty result makes
                            // GetString throw and the entry is logged and skipped through the
                            // catch below.
                            reader.Read();
                            // GetString expects a text column; a numeric column can throw here,
                            // and that failure is handled as a failed query.
                            result = reader.GetString(0);
                        }
                        catch (Exception ex)
                        {
                            OnLogError("Failed to read query: {0}\r\nError:{1}", query, ex.ToString());
                            continue;
                        }
                        finally
                        {
                            // Always close the reader, make sure it executes.
                            if (reader != null)
                                reader.Close();
                        }

                        double actualValue = 0;
                        // TryParse uses the current culture, so a value such as "1,5" parses
                        // differently by locale; a non-number is logged and the threshold state is
                        // left unchanged.
                        if (double.TryParse(result, out actualValue) == false)
                        {
                            string errorMessage = string.Format("Error when attempting to process threshold value. Tag {0} has a value of '{1}' which is not a number.", query, result);
                            OnLogError(errorMessage);
                            continue;
                        }

                        //Change state of machine to whatever it was seen as...
                        string message = m_TagDeviceMachine.ChangeThresholdStateTo(i, actualValue);

                        //This is evaluated above in the isProtocolResponding() function...
                        //POLLED type terminals derive from PollBasedTerminal... The PollBasedTerminal makes the assertion "OnMessageReceived(message)" is sufficient in order to relay the communications state due to polling is successful, messages are seen, etc. Hence its the only programmatic difference between PollBasedTerminal and PushBasedTerminals...
                        OnMessageReceived(message);
                    }
                }
            }
        }
    }
}
