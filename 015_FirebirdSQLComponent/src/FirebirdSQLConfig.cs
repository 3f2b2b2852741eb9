namespace FirebirdSQLComponent {
    using System.Text;

    using Predator.CNCService.Plugins;
    using Predator.CNCService.Plugins.Standard_Configurations;
    using Predator.CNCService.Plugins.Standard_Configurations.Templates;

    /// <summary>
    /// Firebird config
    /// </summary>
    public class FirebirdSQLConfig {
        /// <summary>
        /// Private internal handle to configuration
        /// </summary>
        private DeviceConfig m_InternalConfig;

        #region Configuration Sub-Categories

        /// <summary>
        /// Connection status markers configuration
        /// </summary>
        public ConnectionStatusConfig ConnectionStatusConfiguration;

        /// <summary>
        /// Tag configuration
        /// </summary>
        public TagConfig TagConfiguration;

        /// <summary>
        /// Threshold tag configuration
        /// </summary>
        public ThresholdTagConfig ThresholdConfiguration;

        /// <summary>
        /// Poll time configuration
        /// </summary>
        public PollSpeedConfig PollTimers;
        #endregion

        /// <summary>
        /// Key passed to the encoded get and set of Password; changing it stops stored passwords
        /// from decoding.
        /// </summary>
        private string Encoded = "ENCODING_KEY_PLACEHOLDER";

        /// <summary>
        /// Get internal configuration object
        /// </summary>
        /// <returns></returns>
        public DeviceConfig GetInternalConfig() {
            return m_InternalConfig;
        }


        #region Constructor
        /// <summary>
        /// Keeps the same DeviceConfig handle the sub-configurations receive, so all of them read
        /// and write one shared store.
        /// </summary>
        public FirebirdSQLConfig( ref DeviceConfig config ) {

            m_InternalConfig = config;

            //Create the built-in configuration panels
            //By providing these templates the behavior of these panels is already defined and validated
            //No special editor required!
            ConnectionStatusConfiguration = new ConnectionStatusConfig( ref config );
            PollTimers = new PollSpeedConfig( ref config );
            // Each "{0}" takes a slot index, so slot 3 uses keys "QueryEnable3", "Query3" and so
            // on; up to 50 query slots.
            TagConfiguration = new TagConfig( ref config, new TagTemplate() {
                EnabledKeyTemplate = "QueryEnable{0}",
                TagKeyTemplate = "Query{0}",
                EmptyValueKeyTemplate = "EmptyValue{0}",
                ValueKeyTemplate = "Value{0}",
                StartKeyTemplate = "Start{0}",
                EndKeyTemplate = "End{0}"
            }, 50u );

            // Threshold queries use their own key prefixes and a separate limit of 50 slots.
            ThresholdConfiguration = new ThresholdTagConfig( ref config, new ThresholdTagTemplate() {
                ThresholdEnableKeyTemplate = "ThresholdQueryEnable{0}",
                ThresholdTagKeyTemplate = "ThresholdQuery{0}",
                ThresholdOutputKeyTemplate = "ThresholdOutput{0}",
                ThresholdDeltaPercentKeyTemplate = "ThresholdDeltaPercent{0}"
            }, 50u );
        }
        #endregion

        public string ConnectionToken
        {
            get
            {
                // Returns empty when any of the four parts is blank or whitespace, so callers can
                // treat empty as "not configured".
                string connectionToken = string.Empty;

                if (string.IsNullOrWhiteSpace(ServerName)) { return string.Empty; }
                if (string.IsNullOrWhiteSpace(DatabaseName)) { return string.Empty; }
                if (string.IsNullOrWhiteSpace(UserName)) { return string.Empty; }
                if (string.IsNullOrWhiteSpace(Password)) { return string.Empty; }

                // Values are inserted as they stand; a ';' inside one would split it into another
                // key. Example: server "srv", database "prod" gives "Data Source=srv;Initial
                // Catalog=prod;...".
                connectionToken = string.Format("Data Source={0};Initial Catalog={1};User ID={2};Password={3}", ServerName, DatabaseName, UserName, Password);

                return connectionToken;
            }
        }

        /// <summary>
        /// Name of the server (faceplate)
        /// </summary>
        public string ServerName {
            get {
                return m_InternalConfig.GetString("ServerName", string.Empty);
            }
            set {
                m_InternalConfig.SetString("ServerName", value);
            }
        }

        /// <summary>
        /// Password for server
        /// </summary>
        public string Password {
            get
            {
                // Stored encoded under "Password" and decoded on read; empty when unset.
                return m_InternalConfig.GetEncodedString("Password", Encoded, string.Empty);
            }
            set
            {
                m_InternalConfig.SetEncodedString("Password", Encoded, value);
            }
        }

        /// <summary>
        /// Username/login for Server
        /// </summary>
        public string UserName {
            get
            {
                return m_InternalConfig.GetString("UserName", string.Empty);
            }
            set
            {
                m_InternalConfig.SetString("UserName", value);
            }
        }

        /// <summary>
        /// Database name for remote server
        /// </summary>
        public string DatabaseName {
            get
            {
                // Stored under the key "Server", not "DatabaseName"; renaming the key would lose
                // saved values.
                return m_InternalConfig.GetString("Server", string.Empty);
            }
            set
            {
                m_InternalConfig.SetString("Server", value);
            }
        }

        /// <summary>
        /// Get the a unique shortcode for this device (must have a persisted faceplate)
        /// </summary>
        public short ID {
            get {
                // Truncating the hash to 16 bits can give two devices the same ID, and string hash
                // codes are not guaranteed to stay the same across processes or runtimes.
                return ( short )m_InternalConfig.DeviceName.GetHashCode();
            }
        }

        /// <summary>
        /// Get the name of the machine (faceplate)
        /// </summary>
        public string MachineName {
            get {
                return m_InternalConfig.DeviceName;
            }
        }

    }
}
