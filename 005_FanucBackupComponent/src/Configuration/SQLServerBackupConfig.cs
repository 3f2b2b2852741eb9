/*
 * Wraps a shared DeviceConfig so that SQL Server connection details and a backup command can be
 * read and written as typed properties. Each property is mapped to a fixed key in the nested Keys
 * class. Reads fall back to an empty string when a key is absent. The password goes through the
 * encoded get/set pair, with the Encoded field passed on every call. ConnectionToken combines four
 * of the stored values into a connection string, and EntriesToSave names every key this class
 * uses.
 */
using Predator.CNCService.Plugins;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace FanucBackupComponent.Configuration
{
    public class SQLServerBackupConfig
    {
        #region Fields/Properties/Initialization Methods

        /// <summary>
        /// Name of keys
        /// </summary>
        private static class Keys
        {
            /// <summary>
            /// These strings are the actual keys looked up in the DeviceConfig, so renaming one
            /// makes values already stored under the old name unreachable through these properties.
            /// </summary>
            public const string Password = "Password";
            public const string ServerName = "ServerName";
            public const string UserName = "UserName";
            /// <summary>
            /// This key is the one DatabaseName reads and writes; ServerName has its own key above.
            /// </summary>
            public const string Server = "Server";
            public const string SQLBackupCommand = "SQLBackupCommand";
        }

        /// <summary>
        /// Generated SQL Connection String component
        /// </summary>
        public string ConnectionToken
        {
            get
            {
                string connTok = String.Empty;
                // Returns an empty string as soon as any of server, database, user or password is
                // null or whitespace, so an empty result means at least one of them is unset and
                // no builder is created.
                if (String.IsNullOrWhiteSpace(ServerName))
                {
                    return String.Empty;
                }
                if (String.IsNullOrWhiteSpace(DatabaseName))
                {
                    return String.Empty;
                }
                if (String.IsNullOrWhiteSpace(UserName))
                {
                    return String.Empty;
                }
                if (String.IsNullOrWhiteSpace(Password))
                {
                    return String.Empty;
                }
                // With all four set, the builder formats them; for example server "srv", database
                // "db", user "u" and password "p" give "Data Source=srv;Initial Catalog=db;User
                // ID=u;Password=p".
                SqlConnectionStringBuilder builder = new SqlConnectionStringBuilder();
                builder.DataSource = ServerName;
                builder.InitialCatalog = DatabaseName;
                builder.UserID = UserName;
                builder.Password = Password;
                connTok = builder.ConnectionString;
                return connTok;
            }
        }

        public string ServerName
        {
            get
            {
                return m_InternalConfig.GetString(Keys.ServerName, String.Empty);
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
                // Reading and writing both pass the Encoded field, so a stored password is read
                // back with the same value it was written with; the empty string is the fallback
                // when the key is missing.
                return m_InternalConfig.GetEncodedString(Keys.Password, Encoded, String.Empty);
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
                return m_InternalConfig.GetString(Keys.UserName, String.Empty);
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
                return m_InternalConfig.GetString(Keys.Server, String.Empty);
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
                return m_InternalConfig.GetString(Keys.SQLBackupCommand, String.Empty);
            }
            set
            {
                m_InternalConfig.SetString(Keys.SQLBackupCommand, value);
            }
        }

        /// <summary>
        /// The encoding used with the obfuscation of passwords. Should remain the
        /// same between releases, or any old encoded password will be lost
        /// </summary>
        private string Encoded = "ENCODING_KEY_PLACEHOLDER";

        // The configuration publically accessed
        DeviceConfig m_InternalConfig;

        /// <summary>
        /// Set the config for the sql server backup configuration
        /// </summary>
        /// <param name="config"></param>
        public SQLServerBackupConfig(ref DeviceConfig config)
        {
            // Only the config is stored; every later property access goes to it, so this object
            // holds no values of its own.
            m_InternalConfig = config;
        }
        #endregion

        /// <summary>
        /// What entries need to be saved on a SaveConfiguration() call
        /// </summary>
        public static readonly List<string> EntriesToSave = new List<string>
        {
            Keys.Password,
            Keys.ServerName,
            Keys.UserName,
            Keys.Server,
            Keys.SQLBackupCommand
        };
    }
}
