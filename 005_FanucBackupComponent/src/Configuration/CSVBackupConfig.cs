/*
 * Exposes a single SaveLocation setting, read from and written to the wrapped DeviceConfig under
 * the key "SaveLocation" with an empty-string default; EntriesToSave lists that one key for code
 * that saves the config.
 */
using Predator.CNCService.Plugins;
using System;
using System.Collections.Generic;

namespace FanucBackupComponent.Configuration
{
    public class CSVBackupConfig
    {
        #region Private Data Members

        private DeviceConfig m_InternalConfig;
        #endregion
        #region Static Members

        public static readonly List<String> EntriesToSave = new List<String>() { Keys.SaveLocation };

        private static class Keys
        {
            public const string SaveLocation = "SaveLocation";
        }
        #endregion

        #region Constructors

        /// <summary>
        /// Keeps the passed config so SaveLocation reads and writes go to it.
        /// </summary>
        public CSVBackupConfig(ref DeviceConfig config)
        {
            m_InternalConfig = config;
        }
        #endregion

        #region Public Properties
        public string SaveLocation
        {
            get
            {
                return m_InternalConfig.GetString(Keys.SaveLocation, String.Empty);
            }
            set
            {
                m_InternalConfig.SetString(Keys.SaveLocation, value);
            }
        }
        #endregion
    }
}
