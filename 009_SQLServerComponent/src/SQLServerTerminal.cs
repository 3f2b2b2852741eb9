using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.CNCService.Plugins.State_Machines;
using System;
using System.Data.SqlClient;

namespace SQLServerComponent
{
    /// <summary>
    /// Poll-based terminal: each poll opens a fresh SQL Server connection, queries every enabled tag
    /// and threshold tag, reports status through the tag device state machine, then closes the
    /// connection.
    /// </summary>
    public class SQLServerTerminal : PollBasedTerminal
    {
        private SQLServerConfig m_Configuration;
        private TagDeviceStateMachine m_TagDeviceMachine = new TagDeviceStateMachine();
        private SqlConnection m_SQLConnection = new SqlConnection();

        public SQLServerTerminal()
            : base()
        {

        }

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
                m_SQLConnection = new SqlConnection(m_Configuration.ConnectionToken);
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
                m_SQLConnection.Open();
            }
            catch (SqlException ex)
            {
                OnLogError("SQL Server Error code: {0}\r\nError while opening connection: {1}.\r\nException: {2}", ex.Number, ex.Message, ex.ToString());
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

            if (m_SQLConnection.State != System.Data.ConnectionState.Open)
            {
                update = m_TagDeviceMachine.ChangeStateTo(MachineState.Disconnected);
                OnMessageReceived(update);
                return;
            }

            if (m_SQLConnection.State == System.Data.ConnectionState.Open)
            {
                update = m_TagDeviceMachine.ChangeStateTo(MachineState.Connected);
                OnMessageReceived(update);
            }

            ProcessTagRequests();
            ProcessThresholdTagRequests();
            try
            {
                m_SQLConnection.Close();
            }
            catch (SqlException ex)
            {
                OnLogError("SQL Server Error code: {0}\r\nError while closing connection: {1}.\r\nException: {2}", ex.Number, ex.Message, ex.ToString());
                return;
            }
            catch (Exception ex)
            {
                OnLogError("Error attempting to disconnect from database. {0}\r\n", ex.Message);
                return;
            }
        }

        protected override bool ProtocolLoadSettings(DeviceConfig deviceConfig)
        {
            m_Configuration = new SQLServerConfig(ref deviceConfig);

            PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();
            m_TagDeviceMachine = new TagDeviceStateMachine(ref m_Configuration.ConnectionStatusConfiguration, ref m_Configuration.TagConfiguration, ref m_Configuration.ThresholdConfiguration);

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
                    return;
                }

                string value;
                /* If there is no tag, no reason to query the DB */
                string tag = this.m_Configuration.TagConfiguration[(uint)i].Tag;
                if (string.IsNullOrEmpty(tag) || !m_TagDeviceMachine.TagStates[i].Enabled) { continue; }

                SqlDataReader reader = null;

                try
                {
                    SqlCommand cmd = new SqlCommand(tag, m_SQLConnection);
                    reader = cmd.ExecuteReader();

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

                var update = m_TagDeviceMachine.ChangeTagStateTo(i, value);
                OnMessageReceived(update);
            }
        }

        private void ProcessThresholdTagRequests()
        {
            /* Threshold tags are only read on an enterprise install */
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

                SqlDataReader reader = null;

                try
                {
                    SqlCommand cmd = new SqlCommand(tag, m_SQLConnection);
                    reader = cmd.ExecuteReader();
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
                if (!double.TryParse(value, out thresholdValue))
                {
                    var message = string.Format("Error when attempting to process threshold value. Tag {0} has a value of '{1}' which is not a number.", tag, value);
                    OnLogError(message);
                    continue;
                }

                var update = m_TagDeviceMachine.ChangeThresholdStateTo(i, thresholdValue);
                OnMessageReceived(update);
            }
        }
    }
}
