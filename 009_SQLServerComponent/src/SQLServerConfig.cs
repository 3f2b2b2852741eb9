/*
 * Wraps one device's stored settings as typed SQL Server connection settings. Each value is read
 * from and written straight to the shared DeviceConfig, with nothing cached here. The constructor
 * gives that same config to the connection-status, poll-speed, tag and threshold helpers, so all
 * of them edit one store. ConnectionToken joins the server, database, user and password values
 * into a SQL Server connection string, or returns an empty string when any of them is missing.
 */
using System;
using System.Data.SqlClient;
using System.Text;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Configurations.Templates;

namespace SQLServerComponent
{
    public class SQLServerConfig
    {
        private DeviceConfig m_InternalConfig;

        public ConnectionStatusConfig ConnectionStatusConfiguration;
        public TagConfig TagConfiguration;
        public ThresholdTagConfig ThresholdConfiguration;
        public PollSpeedConfig PollTimers;

        private String Encoded = "qodjer nd";

        /// <summary>
        /// Query and threshold settings use key templates with a {0} placeholder, such as Query{0}
        /// and ThresholdQuery{0}, each passed with the value 50.
        /// </summary>
        public SQLServerConfig(ref DeviceConfig config)
        {
            m_InternalConfig = config;
            ConnectionStatusConfiguration = new ConnectionStatusConfig(ref config);
            this.PollTimers = new PollSpeedConfig(ref config);
            TagConfiguration = new TagConfig(ref config, new TagTemplate()
            {
                EnabledKeyTemplate = "QueryEnable{0}",
                TagKeyTemplate = "Query{0}",
                EmptyValueKeyTemplate = "EmptyValue{0}",
                ValueKeyTemplate = "Value{0}",
                StartKeyTemplate = "Start{0}",
                EndKeyTemplate = "End{0}"
            },
            50);

            ThresholdConfiguration = new ThresholdTagConfig(ref config, new ThresholdTagTemplate()
            {
                ThresholdEnableKeyTemplate = "ThresholdQueryEnable{0}",
                ThresholdTagKeyTemplate = "ThresholdQuery{0}",
                ThresholdOutputKeyTemplate = "ThresholdOutput{0}",
                ThresholdDeltaPercentKeyTemplate = "ThresholdDeltaPercent{0}",
            }, 50);


        }

        public DeviceConfig GetInternalConfig()
        {
            return this.m_InternalConfig;
        }

        /// <summary>
        /// Every read rebuilds the string from the current stored values, and a blank or whitespace
        /// server, database, user or password gives String.Empty. For example, db1, Plant, cnc and
        /// pw give Data Source=db1;Initial Catalog=Plant;User ID=cnc;Password=pw.
        /// </summary>
        public string ConnectionToken {
            get
            {
                if (string.IsNullOrWhiteSpace(this.ServerName))
                {
                    return String.Empty;
                }

                if (string.IsNullOrWhiteSpace(this.DatabaseName))
                {
                    return String.Empty;
                }

                if (string.IsNullOrWhiteSpace(this.UserName))
                {
                    return String.Empty;
                }

                if (string.IsNullOrWhiteSpace(this.Password))
                {
                    return String.Empty;
                }

                SqlConnectionStringBuilder builder = new SqlConnectionStringBuilder()
                {
                    DataSource = this.ServerName,
                    InitialCatalog = this.DatabaseName,
                    UserID = this.UserName,
                    Password = this.Password
                };
                return builder.ConnectionString;
            }
        }

        public string ServerName {
            get { return m_InternalConfig.GetString("ServerName", String.Empty); }
            set { m_InternalConfig.SetString("ServerName", value); }
        }
        public string Password
        {
            // Goes through the encoded-string accessors with the Encoded field as their extra
            // argument, so reads and writes pass the same value.
            get { return m_InternalConfig.GetEncodedString("Password", Encoded, String.Empty); }
            set { m_InternalConfig.SetEncodedString("Password", Encoded, value); }
        }
        public string UserName
        {
            get { return m_InternalConfig.GetString("UserName", String.Empty); }
            set { m_InternalConfig.SetString("UserName", value); }
        }
        public string DatabaseName
        {
            // Kept under the Server key in the device config.
            get { return m_InternalConfig.GetString("Server", String.Empty); }
            set { m_InternalConfig.SetString("Server", value); }
        }

        public short ID
        {
            // Casting the name's hash to short keeps only its low 16 bits, so hash 0x00012345
            // gives ID 0x2345 and different names can share an ID.
            get { return (short)m_InternalConfig.DeviceName.GetHashCode(); }
        }

        public String MachineName
        {
            // Same device name that ID is derived from.
            get { return m_InternalConfig.DeviceName; }
        }
    }
}
