/*
 * Wraps a device's DeviceConfig and exposes its Oracle connection settings as typed properties
 * that read and write named keys in it. The constructor keeps the config and hands it to the
 * standard connection-status, poll-speed, tag and threshold helpers, giving the tag and threshold
 * helpers their own key-name templates. ConnectionToken builds a connection string from the four
 * credential properties, while ID and MachineName come from the device name.
 */
using System;
using Predator.CNCService.Plugins;
using Standard_Configurations = Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Configurations.Templates;

namespace OracleComponent
{
    public class OracleConfig
    {
        /// <summary>
        /// The properties below read and write their keys straight through this config, so a value
        /// set on one of them is seen by the next get.
        /// </summary>
        private DeviceConfig m_InternalConfig;
        public Standard_Configurations.ConnectionStatusConfig ConnectionStatusConfiguration;
        public Standard_Configurations.TagConfig TagConfiguration;
        public Standard_Configurations.ThresholdTagConfig ThresholdConfiguration;
        public Standard_Configurations.PollSpeedConfig PollTimers;

        /// <summary>
        /// Passed to both encoded-string accessors of Password, so a stored password is written and
        /// read with the same value.
        /// </summary>
        string Encoded = "ENCODING_KEY_PLACEHOLDER";

        public OracleConfig(ref DeviceConfig config)
        {
            m_InternalConfig = config;
            
            ConnectionStatusConfiguration = new Standard_Configurations.ConnectionStatusConfig(ref config);
            PollTimers = new Standard_Configurations.PollSpeedConfig(ref config);

            // These templates decide which DeviceConfig key names the tag helper works with, and
            // each one carries a {0} format slot.
            TagConfiguration = new Standard_Configurations.TagConfig(ref config, new TagTemplate
            {
                EnabledKeyTemplate = "QueryEnable{0}",
                TagKeyTemplate = "Query{0}",
                EmptyValueKeyTemplate = "EmptyValue{0}",
                ValueKeyTemplate = "Value{0}",
                StartKeyTemplate = "Start{0}",
                EndKeyTemplate = "End{0}"
            }, 50);

            ThresholdConfiguration = new Standard_Configurations.ThresholdTagConfig(ref config, new ThresholdTagTemplate
            {
                ThresholdEnableKeyTemplate = "ThresholdQueryEnable{0}",
                ThresholdTagKeyTemplate = "ThresholdQuery{0}",
                ThresholdOutputKeyTemplate = "ThresholdOutput{0}",
                ThresholdDeltaPercentKeyTemplate = "ThresholdDeltaPercent{0}"
            }, 50);
        }

        public DeviceConfig GetInternalConfig()
        {
            return m_InternalConfig;
        }

        /// <summary>
        /// Returns an empty string when any of the four settings is null, empty or whitespace, so
        /// callers can test for empty to spot an incomplete setup.
        /// </summary>
        public string ConnectionToken
        {
            get
            {
                if (String.IsNullOrWhiteSpace(ServerName))
                {
                    return string.Empty;
                }

                if (string.IsNullOrWhiteSpace(DatabaseName))
                {
                    return string.Empty;
                }

                if (string.IsNullOrWhiteSpace(UserName))
                {
                    return string.Empty;
                }

                if (string.IsNullOrWhiteSpace(Password))
                {
                    return string.Empty;
                }

                // For example, ServerName db1, DatabaseName sales, UserName app and Password pw
                // give Data Source=db1;Initial Catalog=sales;User ID=app;Password=pw, with the
                // values inserted as they are and no quoting.
                return string.Format("Data Source={0};Initial Catalog={1};User ID={2};Password={3}", ServerName, DatabaseName, UserName, Password);
            }
        }

        public string ServerName
        {
            get
            {
                return m_InternalConfig.GetString("ServerName", string.Empty);
            }
            set
            {
                m_InternalConfig.SetString("ServerName", value);
            }
        }

        public string Password
        {
            get
            {
                return m_InternalConfig.GetEncodedString("Password", Encoded, string.Empty);
            }
            set
            {
                m_InternalConfig.SetEncodedString("Password", Encoded, value);
            }
        }

        public string UserName
        {
            get
            {
                return m_InternalConfig.GetString("UserName", string.Empty);
            }
            set
            {
                m_InternalConfig.SetString("UserName", value);
            }
        }

        public string DatabaseName
        {
            get
            {
                // This value is kept under the key Server, which is separate from the ServerName
                // key.
                return m_InternalConfig.GetString("Server", string.Empty);
            }
            set
            {
                m_InternalConfig.SetString("Server", value);
            }
        }

        public short ID
        {
            // In the default unchecked context the cast keeps only the low 16 bits of the name's
            // hash, so 0x00012345 becomes 0x2345 and different device names can share an ID.
            get { return (short)m_InternalConfig.DeviceName.GetHashCode(); }
        }

        public string MachineName
        {
            get { return m_InternalConfig.DeviceName; }
        }
    }
}
