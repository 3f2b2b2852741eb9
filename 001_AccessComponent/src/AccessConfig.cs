using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations.Templates;
using Predator.CNCService.Plugins.Standard_Configurations;
namespace AccessComponent
{
    /// <summary>
    /// Wraps a device configuration and exposes this plug-in's settings as typed members over its
    /// string keys.
    /// </summary>
    public class AccessConfig
    {

        /// <summary>
        /// Link to the underlying device configuration.
        /// </summary>
        private DeviceConfig m_InternalConfig;

        /// <summary>
        /// Configuration for the connection status.
        /// </summary>
        public ConnectionStatusConfig ConnectionStatusConfiguration;
        /// <summary>
        /// Configuration for the standard tags.
        /// </summary>
        public TagConfig TagConfiguration;
        /// <summary>
        /// Configuration for the threshold tags.
        /// </summary>
        public ThresholdTagConfig ThresholdTagConfiguration;
        /// <summary>
        /// Configuration for the polltimers.
        /// </summary>
        public PollSpeedConfig PollTimers;

        /// <summary>
        /// Value to encode for the password.
        /// </summary>
        private string Encoded = "ENCODING_KEY_PLACEHOLDER";

        /// <summary>
        /// Sub-configurations are built here and read from the same device configuration, so
        /// changes through any of them land in one place.
        /// </summary>
        public AccessConfig(ref DeviceConfig config)
        { 
            m_InternalConfig = config;


            // Connection status configuration
            ConnectionStatusConfiguration = new ConnectionStatusConfig(ref config);   

            // Poll Time Configuration - Controls the timers
            PollTimers = new Predator.CNCService.Plugins.Standard_Configurations.PollSpeedConfig(ref config); 

            // The {0} in each key template is filled with a slot index, giving up to 50 value
            // queries such as Query0 and QueryEnable0.
            TagConfiguration = new TagConfig(ref m_InternalConfig, new TagTemplate()
            {
                EnabledKeyTemplate = "QueryEnable{0}",
                TagKeyTemplate = "Query{0}",
                EmptyValueKeyTemplate = "EmptyValue{0}",
                ValueKeyTemplate = "Value{0}",
                StartKeyTemplate = "Start{0}",
                EndKeyTemplate = "End{0}",
            }, 50);

            // Threshold queries use their own key prefixes so they never collide with the value
            // query keys; up to 50 slots.
            ThresholdTagConfiguration = new ThresholdTagConfig(ref m_InternalConfig, new ThresholdTagTemplate()
            {
                ThresholdEnableKeyTemplate = "ThresholdQueryEnable{0}",
                ThresholdTagKeyTemplate = "ThresholdQuery{0}",
                ThresholdOutputKeyTemplate = "ThresholdOutput{0}",
                ThresholdDeltaPercentKeyTemplate = "ThresholdDeltaPercent{0}"
            }, 50);

        }

        /// <summary>
        /// Used TO GET BACK TO WHERE all the configuration is stored for trouble shooting.
        /// </summary>
        public DeviceConfig GetInternalConfig()
        {
            return m_InternalConfig;
        }

        /// <summary>
        /// Gets the connection string for the database.
        /// </summary>
        public string ConnectionToken
        {
            get
            {
                // An empty path gives an empty token, so callers can detect that no database is
                // set.
                string token = string.Empty;
                if (string.IsNullOrWhiteSpace(DatabasePath))
                    return string.Empty;

                // Credentials are left out only when both user name and password are blank; if
                // just one is set, both UID and PWD are written.
                if (string.IsNullOrWhiteSpace(UserName) && string.IsNullOrWhiteSpace(Password))
                {
                    // Doubled braces in the format string produce the literal braces around the
                    // driver name.
                    token = string.Format("Driver={{Microsoft Access Driver (*.mdb, *.accdb)}};DBQ={0};", DatabasePath);
                }
                else
                {
                    token = string.Format("Driver={{Microsoft Access Driver (*.mdb, *.accdb)}};DBQ={0};UID={1};PWD={2};", DatabasePath, UserName, Password);
                }

                return token;
            }
        }



        /// <summary>
        /// Gets or sets the DatabasePath property.
        /// </summary>
        public string DatabasePath
        {
            get
            {
                return m_InternalConfig.GetString("DatabasePath", string.Empty);
            }
            set
            {
                m_InternalConfig.SetString("DatabasePath", value);
            }
        }

        /// <summary>
        /// Gets or sets the UserName property.
        /// </summary>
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

        /// <summary>
        /// Gets or sets the Password property.
        /// </summary>
        public string Password
        {
            get
            {
                // The password is stored encoded with the Encoded value, and must be read with the
                // same value that wrote it.
                return m_InternalConfig.GetEncodedString("Password", Encoded, string.Empty);
            }
            set
            {
                m_InternalConfig.SetEncodedString("Password", Encoded, value);
            }
        }


        public short ID
        {
            get
            {
                // Derived from the device name's hash cut to 16 bits, so two names can map to the
                // same ID, and the value can change between runtimes because string hashes are not
                // guaranteed to be stable.
                return (short)m_InternalConfig.DeviceName.GetHashCode();
            }
        }
        public string MachineName
        {
            get
            {
                return m_InternalConfig.DeviceName;
            }
        }
    }
}
