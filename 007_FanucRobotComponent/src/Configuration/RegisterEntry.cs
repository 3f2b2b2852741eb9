/*
 * Wraps one numbered register's settings (its enabled flag, register address and output text) as
 * properties that read and write the device config directly. Each key is formed from a
 * RegisterTemplate format and Index, so nothing is cached here and each get reflects the config at
 * that moment.
 */
using System;

using Predator.CNCService.Plugins;

namespace FanucRobotComponent.Configuration
{
    public class RegisterEntry
    {
        private DeviceConfig m_InternalConfig;

        /// <summary>
        /// Index goes into every key, so changing it makes the entry read and write a different
        /// register's settings; for example, Index 3 uses the key RegisterEnabled3.
        /// </summary>
        public UInt32 Index { get; set; }

        public RegisterEntry( ref DeviceConfig config, UInt32 index )
        {
            m_InternalConfig = config;
            Index = index;
        }

        // Raised when Enabled is set, so that every binding to it follows (Mono refreshes no other binding on a write).
        public event EventHandler EnabledChanged;
        public Boolean Enabled
        {
            get
            {
                return m_InternalConfig.GetBool( String.Format( RegisterTemplate.EnabledKeyTemplate, Index ), false );
            }
            set
            {
                m_InternalConfig.SetBool( String.Format( RegisterTemplate.EnabledKeyTemplate, Index ), value );
                // Raised after the write on every set, whether or not the value changed.
                EnabledChanged?.Invoke( this, EventArgs.Empty );
            }
        }

        public UInt32 RegisterAddress
        {
            get
            {
                return m_InternalConfig.GetUInt( string.Format(RegisterTemplate.RegisterAddressKeyTemplate, Index), 1, 1, 999);
            }
            set
            {
                m_InternalConfig.SetUInt(string.Format(RegisterTemplate.RegisterAddressKeyTemplate, Index), value);
            }
        }

        public string Output
        {
            get
            {
                return m_InternalConfig.GetString(String.Format(RegisterTemplate.OutputKeyTemplate, Index), String.Empty);
            }
            set
            {
                m_InternalConfig.SetString(String.Format(RegisterTemplate.OutputKeyTemplate, Index), value);
            }
        }
    }
}
