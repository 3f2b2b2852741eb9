namespace Predator.CNCService.Plugins.Standard_Configurations
{
    /// <summary>
    /// Base of the configuration sections: holds no values itself, every property reads or writes one key of
    /// the shared device configuration. Missing keys read as false, empty or the given default.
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
    }
}
