using System;
using System.Data;
using Oracle.ManagedDataAccess.Client;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.CNCService.Plugins.State_Machines;

namespace OracleComponent
{
    /// <summary>
    /// Poll-based terminal: each poll opens an Oracle connection, queries every enabled tag and threshold
    /// tag, reports status through the tag device state machine, then closes the connection.
    /// </summary>
    public class OracleTerminal : PollBasedTerminal
    {
        private OracleConfig m_Configuration;
        private TagDeviceStateMachine m_TagDeviceMachine = new TagDeviceStateMachine();
        private OracleConnection m_OracleConnection;

        public OracleTerminal()
            : base()
        {
        }

        protected override bool isProtocolResponding()
        {
            return m_TagDeviceMachine.StatusState.CurrentState != MachineState.Disconnected;
        }

        protected override void ProtocolPoll()
        {
            string update;

            try
            {
                m_OracleConnection = new OracleConnection(m_Configuration.ConnectionToken);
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
                m_OracleConnection.Open();
            }
            catch (OracleException ex)
            {
                OnLogError("Oracle Error code: {0}\r\nError while opening connection: {1}.\r\nException: {2}", ex.ErrorCode, ex.Message, ex.ToString());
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

            if (m_OracleConnection.State != ConnectionState.Open)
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
                m_OracleConnection.Close();
            }
            catch (OracleException ex)
            {
                OnLogError("Oracle Error code: {0}\r\nError while closing connection: {1}.\r\nException: {2}", ex.ErrorCode, ex.Message, ex.ToString());
            }
            catch (Exception ex)
            {
                OnLogError("Error attempting to disconnect from database. {0}\r\n", ex.Message);
            }
        }

        protected override bool ProtocolLoadSettings(DeviceConfig deviceConfig)
        {
            m_Configuration = new OracleConfig(ref deviceConfig);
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

        /// <summary>
        /// The first column of the first row is the tag's value; no row or NULL is empty. Without enterprise
        /// only the first ten tags are queried.
        /// </summary>
        private void ProcessTagRequests()
        {
            for (int i = 0; i < m_Configuration.TagConfiguration.Entries.Count; ++i)
            {
                if (i >= 10 && !isEnterprise())
                {
                    return;
                }

                string tag = m_Configuration.TagConfiguration[(uint)i].Tag;
                if (string.IsNullOrEmpty(tag) || !m_TagDeviceMachine.TagStates[i].Enabled) { continue; }

                string value;
                OracleDataReader reader = null;
                try
                {
                    reader = new OracleCommand(tag, m_OracleConnection).ExecuteReader();
                    if (!reader.Read())
                    {
                        value = string.Empty;
                    }
                    else
                    {
                        object dbResult = reader.GetValue(0);
                        value = dbResult == null ? string.Empty : dbResult.ToString();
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

            for (int i = 0; i < m_Configuration.ThresholdConfiguration.Entries.Count; ++i)
            {
                string tag = m_Configuration.ThresholdConfiguration[(uint)i].Tag;
                if (string.IsNullOrEmpty(tag) || !m_TagDeviceMachine.ThresholdStates[i].Enabled) { continue; }

                string value;
                OracleDataReader reader = null;
                try
                {
                    reader = new OracleCommand(tag, m_OracleConnection).ExecuteReader();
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

                double thresholdValue;
                if (!double.TryParse(value, out thresholdValue))
                {
                    OnLogError(string.Format("Error when attempting to process threshold value. Tag {0} has a value of '{1}' which is not a number.", tag, value));
                    continue;
                }

                OnMessageReceived(m_TagDeviceMachine.ChangeThresholdStateTo(i, thresholdValue));
            }
        }
    }
}
