/*
 * Holds the Oracle output's settings as keyed entries in a DeviceConfig shared with the other
 * sections, and builds a connection string from them. ConnectionToken reads the four connection
 * properties and passes each through QuoteValue. The password goes through the store's
 * encoded-string calls rather than plain GetString and SetString. EntriesToSave lists the key
 * strings this section's properties use.
 */
using Predator.CNCService.Plugins;

namespace FanucBackupComponent.Configuration
{
    public class OracleBackupConfig
    {
        private DeviceConfig m_InternalConfig;
        private string Encoded  = "<encoding-key>";
        public OracleBackupConfig(ref DeviceConfig config)
        {
            m_InternalConfig = config;
        }
        public string ConnectionToken
        {
            get
            {
                var access = string.Empty;
                // A missing or whitespace-only part yields an empty token rather than a partial
                // connection string, so an empty result means the section is not fully set.
                if (string.IsNullOrWhiteSpace(ServerName)) { return string.Empty; }
                if (string.IsNullOrWhiteSpace(DatabaseName)) { return string.Empty; }
                if (string.IsNullOrWhiteSpace(UserName)) { return string.Empty; }
                if (string.IsNullOrWhiteSpace(Password)) { return string.Empty; }

                // Values containing separators, quotes or edge whitespace are quoted so they
                // cannot split or change the resulting key/value pairs.
                access =
                    string.Format("Data Source={0};Initial Catalog={1};User ID={2};Password={3}", QuoteValue(ServerName), QuoteValue(DatabaseName), QuoteValue(UserName), QuoteValue(Password));
                return access;
            }
        }

        /// <summary>
        /// Plain values are returned unchanged; any other value is wrapped. A value with a double
        /// quote but no single quote goes in single quotes, and anything else goes in double quotes
        /// with each inner double quote doubled. For example abc stays abc, a;b becomes "a;b", x"y
        /// becomes 'x"y', and x"y'z becomes "x""y'z". A value with leading or trailing spaces is
        /// also wrapped.
        /// </summary>
        private static string QuoteValue(string value)
        {
            if (value.IndexOfAny(new[] { ';', '=', '"', '\'' }) < 0 && value.Trim() == value) { return value; }
            if (value.IndexOf('"') >= 0 && value.IndexOf('\'') < 0) { return "'" + value + "'"; }
            return "\"" + value.Replace("\"", "\"\"") + "\"";
        }

        public string ServerName
        {
            get
            {
                return m_InternalConfig.GetString(Keys.ServerName, string.Empty);
            }
            set
            {
                m_InternalConfig.SetString(Keys.ServerName, value);
            }
        }

        public string Password
        {
            get
            {
                // Written with SetEncodedString and the Encoded field, so the raw entry under
                // Password is not plain text; it is read back through the matching
                // GetEncodedString call.
                return m_InternalConfig.GetEncodedString(Keys.Password, Encoded, string.Empty);
            }
            set
            {
                m_InternalConfig.SetEncodedString(Keys.Password, Encoded, value);
            }
        }

        public string UserName
        {
            get
            {
                return m_InternalConfig.GetString(Keys.UserName, string.Empty);
            }
            set
            {
                m_InternalConfig.SetString(Keys.UserName, value);
            }
        }

        public string DatabaseName
        {
            get
            {
                // Kept under the Server key, which is a separate entry from the ServerName key
                // used by ServerName.
                return m_InternalConfig.GetString(Keys.Server, string.Empty);
            }
            set
            {
                m_InternalConfig.SetString(Keys.Server, value);
            }
        }
        
        public string SQLBackupCommand
        {
            get
            {
                return m_InternalConfig.GetString(Keys.SQLBackupCommand, string.Empty);
            }
            set
            {
                m_InternalConfig.SetString(Keys.SQLBackupCommand, value);
            }
        }
        private static class Keys
        {
            public const string Password = "Password";
            public const string ServerName = "ServerName";
            public const string UserName = "UserName";
            public const string Server = "Server";
            public const string SQLBackupCommand = "SQLBackupCommand";
        }
        /// <summary>
        /// Lists all five key strings used by the properties above.
        /// </summary>
        public static readonly System.Collections.Generic.List<string> EntriesToSave =
            new System.Collections.Generic.List<string>() { Keys.Password, Keys.ServerName, Keys.UserName, Keys.Server, Keys.SQLBackupCommand };
    }
}
