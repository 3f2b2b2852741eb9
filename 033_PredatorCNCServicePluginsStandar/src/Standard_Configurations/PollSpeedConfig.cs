using System.Collections.Generic;

namespace Predator.CNCService.Plugins.Standard_Configurations
{
    /// <summary>How often a terminal polls (milliseconds) and how long a request may take (seconds).</summary>
    public class PollSpeedConfig : KeyedConfig
    {
        public static readonly List<string> EntriesToSave = new List<string> { "PollSpeed", "Timeout" };

        public PollSpeedConfig(ref DeviceConfig config)
            : base(config)
        {
        }

        /// <summary>Milliseconds between polls, 100 to 3600000; 1000 when unset.</summary>
        public int PollSpeed { get { return GetInt("PollSpeed", 1000, 100, 3600000); } set { SetInt("PollSpeed", value); } }

        /// <summary>Seconds a request may take, 1 to 3600; 10 when unset.</summary>
        public uint Timeout { get { return m_InternalConfig.GetUInt("Timeout", 10, 1, 3600); } set { SetUInt("Timeout", value); } }

        public int GetPollPreferenceInMilliseconds()
        {
            return PollSpeed;
        }
    }
}
