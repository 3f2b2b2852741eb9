using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace Predator.CNCService.Plugins.Standard_Configurations
{
    /// <summary>
    /// Base of the configuration sections: holds no values itself, every property reads or writes one key of
    /// the shared device configuration. Missing keys read as false, empty or the given default. Properties
    /// written with Flag/Text use their own name as key.
    /// </summary>
    public abstract class KeyedConfig
    {
        protected readonly DeviceConfig m_InternalConfig;

        protected KeyedConfig(DeviceConfig config)
        {
            m_InternalConfig = config;
        }

        protected bool GetBool(string key) { return m_InternalConfig.GetBool(key, false); }
        protected void SetBool(string key, bool value) { m_InternalConfig.SetBool(key, value); }
        protected string GetString(string key) { return m_InternalConfig.GetString(key, string.Empty); }
        protected void SetString(string key, string value) { m_InternalConfig.SetString(key, value ?? string.Empty); }
        protected uint GetUInt(string key, uint defaultValue, uint maximum = uint.MaxValue) { return m_InternalConfig.GetUInt(key, defaultValue, 0, maximum); }
        protected void SetUInt(string key, uint value) { m_InternalConfig.SetUInt(key, value); }

        protected bool Flag([CallerMemberName] string key = null) { return GetBool(key); }
        protected void Flag(bool value, [CallerMemberName] string key = null) { SetBool(key, value); }
        // key is an object so that Text(value) in a setter binds to the setter below, not to this getter.
        protected string Text([CallerMemberName] object key = null) { return GetString((string)key); }
        protected void Text(string value, [CallerMemberName] string key = null) { SetString(key, value); }

        /// <summary>The keys of a section whose settable properties are named after their keys.</summary>
        protected static List<string> KeysOf(Type section)
        {
            return section.GetProperties(BindingFlags.Public | BindingFlags.Instance | BindingFlags.DeclaredOnly)
                .Where(p => p.CanWrite).Select(p => p.Name).ToList();
        }
    }
}
