/*
 * Reads and writes the settings for an Access database backup (database path, user name, password
 * and SQL command) through a wrapped DeviceConfig. Every property goes straight to that config
 * with an empty-string default, so nothing is cached in this object. The password uses the encoded
 * get and set calls with the Encoded field as their key. ConnectionToken builds an ODBC connection
 * string from the path and credentials. EntriesToSave lists the keys this class reads and writes.
 */
using Predator.Policies;
using Predator.CNCService.Plugins;
using System;
using System.Collections.Generic;

namespace FanucBackupComponent.Configuration
{
    public class AccessBackupConfig
    {
        
        #region Private Data Members

        private DeviceConfig m_InternalConfig;
        private string Encoded = "ENCODING_KEY_PLACEHOLDER";
        #endregion

        #region Static Members

        /// <summary>
        /// Keys of the entries this class owns in the DeviceConfig; the Keys class is private, so
        /// this list is how outside code learns them.
        /// </summary>
        public static readonly List<String> EntriesToSave = new List<String>() { Keys.Password, Keys.DatabasePath, Keys.UserName, Keys.SQLBackupCommand };

        private static class Keys
        {
            public const string Password        = "Password";
            public const string DatabasePath    = "DatabasePath";
            public const string UserName        = "UserName";
            public const string SQLBackupCommand = "SQLBackupCommand";
        }
        #endregion

        #region Constructors

        public AccessBackupConfig(ref DeviceConfig config)
        {
            m_InternalConfig = config;
        }
        #endregion

        #region Public Properties
        /// <summary>
        /// Returns empty when no database path is set. If both user name and password are blank it
        /// leaves out UID and PWD; otherwise it includes both, even if one is blank. The doubled
        /// braces in the format strings produce single braces. Example: path C:\db.mdb with no
        /// credentials gives Driver={Microsoft Access Driver (*.mdb)};DBQ=C:\db.mdb;
        /// </summary>
        public string ConnectionToken
        {
            get
            {
                string value = string.Empty;
                if (String.IsNullOrWhiteSpace(DatabasePath))
                {
                    return String.Empty;
                }
                if (String.IsNullOrWhiteSpace(UserName) && String.IsNullOrWhiteSpace(Password))
                {
                    value = String.Format("Driver={{Microsoft Access Driver (*.mdb)}};DBQ={0};", DatabasePath);
                }
                else
                {
                    value = String.Format("Driver={{Microsoft Access Driver (*.mdb)}};DBQ={0};UID={1};PWD={2};", DatabasePath, UserName, Password);
                }
                return value;
            }
        }
        public string DatabasePath
        {
            get
            {
                return m_InternalConfig.GetString(Keys.DatabasePath, String.Empty);
            }
            set
            {
                m_InternalConfig.SetString(Keys.DatabasePath, value);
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
        /// <summary>
        /// Read and written through the encoded accessors, with the same Encoded value passed in
        /// both directions.
        /// </summary>
        public string Password
        {
            get
            {
                return m_InternalConfig.GetEncodedString(Keys.Password, Encoded, String.Empty);
            }
            set
            {
                m_InternalConfig.SetEncodedString(Keys.Password, Encoded, value);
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
        #endregion
    }
}
