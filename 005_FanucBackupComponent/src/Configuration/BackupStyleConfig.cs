/*
 * Reads and writes, through a wrapped DeviceConfig, the settings that choose how a backup is
 * triggered and written: style, output style, trigger variable number and trigger value. Each
 * property goes straight to the config, with defaults "Variable", "CSV", 0 and an empty string. A
 * private helper turns free-form trigger text into one of two fixed labels.
 */
using Predator.CNCService.Plugins;
using System;
using System.Collections.Generic;
using System.Text;

namespace FanucBackupComponent.Configuration
{
    public class BackupStyleConfig
    {
        #region Private Data Members

        private DeviceConfig m_InternalConfig;
        #endregion

        #region Static Members

        /// <summary>
        /// Keys this class owns in the DeviceConfig, exposed because the Keys class is private.
        /// </summary>
        public static readonly List<String> EntriesToSave = new List<String>() { Keys.Style, Keys.OutputStyle, Keys.BackupVariableNumber, Keys.BackupVariableTriggerValue };

        private static class Keys
        {
            public const string Style = "Style";
            public const string OutputStyle = "OutputStyle";
            public const string BackupVariableNumber = "BackupVariableNumber";
            public const string BackupVariableTriggerValue = "BackupVariableTriggerValue";
        }
        #endregion

        #region Constructors

        public BackupStyleConfig(ref DeviceConfig config)
        {
            m_InternalConfig = config;
        }
        #endregion

        #region Public Properties
        public string Style
        {
            get
            {
                return m_InternalConfig.GetString(Keys.Style, "Variable");
            }
            set
            {
                m_InternalConfig.SetString(Keys.Style, value);
            }
        }
        public string OutputStyle
        {
            get
            {
                return m_InternalConfig.GetString(Keys.OutputStyle, "CSV");
            }
            set
            {
                m_InternalConfig.SetString(Keys.OutputStyle, value);
            }
        }
        public uint BackupVariableNumber
        {
            get
            {
                // Default 0, with 0 (uint.MinValue) and 999999 passed to GetUInt as the lower and
                // upper bounds.
                return m_InternalConfig.GetUInt(Keys.BackupVariableNumber, 0, uint.MinValue, 999999);
            }
            set
            {
                m_InternalConfig.SetUInt(Keys.BackupVariableNumber, value);
            }
        }
        public String BackupVariableTriggerValue
        {
            get
            {
                return m_InternalConfig.GetString(Keys.BackupVariableTriggerValue, "");
            }
            set
            {
                m_InternalConfig.SetString(Keys.BackupVariableTriggerValue, value);
            }
        }
        #endregion
        /// <summary>
        /// Lowercases the text and strips spaces and parentheses before matching. "On Low (0)",
        /// "low", "0" and "off" all map to "On Low (0)". Every other value maps to "On High (1)",
        /// including an unset key, which defaults to that label, and unknown text. Example: "OFF"
        /// becomes "off" and returns "On Low (0)"; "On High (1)" becomes "onhigh1" and returns "On
        /// High (1)".
        /// </summary>
        private string GetTriggerValue(string key)
        {
            string value = m_InternalConfig.GetString(key, "On High (1)");
            value = value.ToLower().Replace(" ", "").Replace("(", "").Replace(")", "");
            switch (value)
            {
                case "onlow0":
                case "low":
                case "0":
                case "off":
                    return "On Low (0)";
                case "onhigh1":
                case "high":
                case "1":
                case "on":
                default:
                    return "On High (1)";
            }
        }
    }
}
