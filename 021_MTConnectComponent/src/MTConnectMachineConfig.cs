/*
 * Puts a typed view over a DeviceConfig key-value store for one MTConnect machine. Scalar settings
 * are read through private key names, each with its own fallback default, and written straight
 * back to the store. The constructor builds the status, counter, tag, poll-timer and per-version
 * grid sub-configurations over the same m_InternalConfig field. The spindle properties derive an
 * enum and a count from one stored string. GetMachineConfig hands out a clone instead of the
 * wrapped instance.
 */
namespace MTConnectComponent
{
    using Predator.CNCService.Plugins;
    using Predator.CNCService.Plugins.Standard_Configurations;
    using Predator.CNCService.Plugins.Standard_Configurations.Templates;
    using System;
    using System.Collections.Generic;
    using Versions.Version1_1;
    using Versions.Version1_2;
    using Versions.Version1_3;
    using Versions.Version1_4;

    using ConnectionStatusConfig = Predator.CNCService.Plugins.Standard_Configurations.ConnectionStatusConfig;
    using CountersConfig = Predator.CNCService.Plugins.Standard_Configurations.CountersConfig;
    using MachineStatusConfig = Predator.CNCService.Plugins.Standard_Configurations.MachineStatusConfig;
    using PollSpeedConfig = Predator.CNCService.Plugins.Standard_Configurations.PollSpeedConfig;
    using SpindleFeedRapidConfig = Predator.CNCService.Plugins.Standard_Configurations.SpindleFeedRapidConfig;
    using TagConfig = Predator.CNCService.Plugins.Standard_Configurations.TagConfig;
    using ThresholdTagConfig = Predator.CNCService.Plugins.Standard_Configurations.ThresholdTagConfig;

    public class MTConnectMachineConfig
    {
        /// <summary>
        /// Every property and sub-configuration reads and writes through this store; it is assigned
        /// once, in the constructor.
        /// </summary>
        private readonly DeviceConfig m_InternalConfig;

        // Raised when ControllerModeMissingEnabled is set, so that every binding to it follows (Mono refreshes no other binding on a write).
        public event EventHandler ControllerModeMissingEnabledChanged;
        /// <summary>
        /// The setter stores the value before raising the event, so a handler that reads
        /// ControllerModeMissingEnabled gets the new value. A missing key reads as false.
        /// </summary>
        public bool ControllerModeMissingEnabled { get { return m_InternalConfig.GetBool(Keys.ControllerModeMissingEnabled, false); } set { m_InternalConfig.SetBool(Keys.ControllerModeMissingEnabled, value); ControllerModeMissingEnabledChanged?.Invoke(this, EventArgs.Empty); } }
        public CountersConfig Counters;
        /// <summary>
        /// A missing Address key falls back to the loopback address.
        /// </summary>
        public string Address { get { return m_InternalConfig.GetString(Keys.Address, "127.0.0.1"); } set { m_InternalConfig.SetString(Keys.Address, value); } }
        public string Protocol { get { return m_InternalConfig.GetString(Keys.Protocol, Resources.ProtocolName); } set { m_InternalConfig.SetString(Keys.Protocol, value); } }

        public string ProtocolVersion
        {
            get
            {
                // The "1.4" default covers only a missing key. The check below also covers a
                // stored blank, so a saved value of "  " still reads back as "1.4".
                var res = m_InternalConfig.GetString(Keys.ProtocolVersion, "1.4");
                
                if (String.IsNullOrWhiteSpace(res))
                {
                    res = "1.4";
                }

                return res;
            }
            set { m_InternalConfig.SetString(Keys.ProtocolVersion, value); }
        }

        public string Path { get { return m_InternalConfig.GetString(Keys.Path, String.Empty); } set { m_InternalConfig.SetString(Keys.Path, value); } }

        /// <summary>
        /// The string match is case-sensitive and ordinal. "3 Spindles" gives Spindles_3, but "3
        /// spindles", "Default" or any unknown text gives Default. There is no setter; change
        /// SpindleHandlingStyle instead.
        /// </summary>
        public SpindleHandlingStyleEnum SpindleHandlingStyleAsEnum
        {
            get
            {
                switch (m_InternalConfig.GetString(Keys.SpindleHandlingStyle, "Default"))
                {
                    default:
                        return SpindleHandlingStyleEnum.Default;

                    case "1 Spindle":
                        return SpindleHandlingStyleEnum.Spindle_1;

                    case "2 Spindles":
                        return SpindleHandlingStyleEnum.Spindles_2;

                    case "3 Spindles":
                        return SpindleHandlingStyleEnum.Spindles_3;

                    case "4 Spindles":
                        return SpindleHandlingStyleEnum.Spindles_4;

                    case "5 Spindles":
                        return SpindleHandlingStyleEnum.Spindles_5;
                }
            }
        }

        /// <summary>
        /// The cases mirror SpindleHandlingStyleAsEnum, so a known label gives its spindle count,
        /// such as "5 Spindles" giving 5. Any other text gives 0. A new label must be added to both
        /// switches, or they will disagree.
        /// </summary>
        public int SpindleCount
        {
            get
            {
                switch (m_InternalConfig.GetString(Keys.SpindleHandlingStyle, "Default"))
                {
                    default:
                        return 0;

                    case "1 Spindle":
                        return 1;

                    case "2 Spindles":
                        return 2;

                    case "3 Spindles":
                        return 3;

                    case "4 Spindles":
                        return 4;

                    case "5 Spindles":
                        return 5;
                }
            }
        }

        /// <summary>
        /// This raw setter is the only way to change the spindle style. Both derived properties
        /// re-read it on each access, so they pick up a write at once.
        /// </summary>
        public string SpindleHandlingStyle { get { return m_InternalConfig.GetString(Keys.SpindleHandlingStyle, "Default"); } set { m_InternalConfig.SetString(Keys.SpindleHandlingStyle, value); } }

        public MachineStatusConfig MachineStatus;
        public ConnectionStatusConfig ConnectionStatus;
        public SpindleFeedRapidConfig SpindleFeedRapidStatus;
        public TagConfig TagStatus;
        public ThresholdTagConfig ThresholdStatus;
        public PollSpeedConfig PollTimers;
        public Versions.Version1_1.GridConfig Grid1_1Config;
        public Versions.Version1_2.GridConfig Grid1_2Config;
        public List<Versions.Version1_3.GridConfig> Grid1_3Config;
        public List<Versions.Version1_4.GridConfig> Grid1_4Config;

        /// <summary>
        /// Each sub-configuration receives m_InternalConfig by ref, so the field must be assigned
        /// first. The tag and threshold configs are each built from a template along with the value
        /// 50.
        /// </summary>
        public MTConnectMachineConfig(DeviceConfig config)
        {
            m_InternalConfig = config;
            Counters = new CountersConfig(ref m_InternalConfig);
            ConnectionStatus = new ConnectionStatusConfig(ref m_InternalConfig);
            MachineStatus = new MachineStatusConfig(ref m_InternalConfig);
            SpindleFeedRapidStatus = new SpindleFeedRapidConfig(ref m_InternalConfig);
            TagStatus = new TagConfig(ref m_InternalConfig, new TagTemplate(), 50);
            ThresholdStatus = new ThresholdTagConfig(ref m_InternalConfig, new ThresholdTagTemplate(), 50);
            PollTimers = new PollSpeedConfig(ref m_InternalConfig);
            Grid1_1Config = new Versions.Version1_1.GridConfig(ref m_InternalConfig);
            Grid1_2Config = new Versions.Version1_2.GridConfig(ref m_InternalConfig);

            // Both lists start empty and get five entries built with indices 1 to 5 in order. List
            // position i therefore holds the entry created with i + 1; for example,
            // Grid1_4Config[0] is index 1.
            Grid1_3Config = new List<Versions.Version1_3.GridConfig>();
            Grid1_4Config = new List<Versions.Version1_4.GridConfig>();

            Grid1_3Config.Add(new Versions.Version1_3.GridConfig(ref m_InternalConfig, 1));
            Grid1_3Config.Add(new Versions.Version1_3.GridConfig(ref m_InternalConfig, 2));
            Grid1_3Config.Add(new Versions.Version1_3.GridConfig(ref m_InternalConfig, 3));
            Grid1_3Config.Add(new Versions.Version1_3.GridConfig(ref m_InternalConfig, 4));
            Grid1_3Config.Add(new Versions.Version1_3.GridConfig(ref m_InternalConfig, 5));
            Grid1_4Config.Add(new Versions.Version1_4.GridConfig(ref m_InternalConfig, 1));
            Grid1_4Config.Add(new Versions.Version1_4.GridConfig(ref m_InternalConfig, 2));
            Grid1_4Config.Add(new Versions.Version1_4.GridConfig(ref m_InternalConfig, 3));
            Grid1_4Config.Add(new Versions.Version1_4.GridConfig(ref m_InternalConfig, 4));
            Grid1_4Config.Add(new Versions.Version1_4.GridConfig(ref m_InternalConfig, 5));
        }

        /// <summary>
        /// These strings are the keys in the stored configuration. Renaming one makes its property
        /// miss any value saved under the old name and return its default.
        /// </summary>
        private static class Keys
        {
            public const string Address = "Address";
            public const string Protocol = "Protocol";
            public const string ProtocolVersion = "ProtocolVersion";
            public const string Path = "Path";
            public const string ControllerModeMissingEnabled = "ControllerModeMissingEnabled";
            public const string SpindleHandlingStyle = "SpindleHandlingStyle";
        }

        /// <summary>
        /// Callers get the object returned by Clone, not m_InternalConfig itself.
        /// </summary>
        public DeviceConfig GetMachineConfig()
        {
            var configCopy = (DeviceConfig)m_InternalConfig.Clone();

            return configCopy;
        }
    }
}
