using System.Collections.Generic;

namespace Predator.CNCService.Plugins.Standard_Configurations
{
    /// <summary>How often a terminal polls and how long a request may take, both in seconds.</summary>
    public class PollSpeedConfig : KeyedConfig
    {
        public static readonly List<string> EntriesToSave = new List<string> { "PollSpeed", "Timeout" };

        public PollSpeedConfig(ref DeviceConfig config)
            : base(config)
        {
        }

        /// <summary>Seconds between polls, 1 to 86400; 30 when unset.</summary>
        public uint PollSpeed { get { return m_InternalConfig.GetUInt("PollSpeed", 30, 1, 86400); } set { SetUInt("PollSpeed", value); } }

        /// <summary>Seconds a request may take, 1 to 3600; 10 when unset.</summary>
        public uint Timeout { get { return m_InternalConfig.GetUInt("Timeout", 10, 1, 3600); } set { SetUInt("Timeout", value); } }

        public uint GetPollPreferenceInMilliseconds()
        {
            return PollSpeed * 1000;
        }
    }
}
