using Predator.CNCService.Plugins;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace LorvelioComponent_21.Configuration
{
    /// <summary>
    /// Provides properties to access configuration settings for an Lorvelio machine
    /// </summary>
    public class LorvelioMachineConfig
    {
        private readonly DeviceConfig m_InternalConfig;

        /// <summary>
        /// Stores the entries to save to the machine configuration
        /// </summary>
        private static readonly List<string> EntriesToSave = new List<string>
        {
            "EDMEnabled",
            "SpindleHeadSide",
            "MachineKind",
            "RightOrSingleMachine"
        };

        /// <summary>
        /// Accepts DeviceConfig representing a machine
        /// </summary>
        /// <param name="config">DeviceConfig of machine</param>
        public LorvelioMachineConfig(ref DeviceConfig config)
        {
            // The same DeviceConfig instance is handed to every sub-config below, so a setting
            // written through any of them shows up in MachineConfigToSave and in
            // StripConfiguration without a separate copy step.
            m_InternalConfig = config;
            // The 50 here has to match the 50 used in StripConfiguration, or some macro variable
            // entries would be read but never saved.
            MacroVariables = new LorvelioVariablesConfig(ref config, 50);
            Counters = new Predator.CNCService.Plugins.Standard_Configurations.CountersConfig(ref m_InternalConfig);
            SpindleAndFeed = new Predator.CNCService.Plugins.Standard_Configurations.SpindleFeedRapidConfig(ref m_InternalConfig);
            MachineStatus = new Predator.CNCService.Plugins.Standard_Configurations.MachineStatusConfig(ref m_InternalConfig);
            ConnectionStatus = new Predator.CNCService.Plugins.Standard_Configurations.ConnectionStatusConfig(ref m_InternalConfig);
            // The 10 here has to match the 10 passed to DigitalIOConfig.EntriesToSave in
            // StripConfiguration, or some digital IO entries would be dropped when saving.
            DigitalIO = new Predator.CNCService.Plugins.Standard_Configurations.DigitalIOConfig(ref m_InternalConfig, 10);
            Overrides = new LorvelioOverrideConfig(ref m_InternalConfig);
            ProgramOverrides = new Predator.CNCService.Plugins.Standard_Configurations.ProgramOverrideConfig(ref m_InternalConfig);
            PollTimers = new Predator.CNCService.Plugins.Standard_Configurations.PollSpeedConfig(ref m_InternalConfig);
        }

        /// <summary>
        /// Get/set the name of the communication protocol
        /// </summary>
        public string Protocol
        {
            // Falls back to "Lorvelio" when the key is absent, so a config that was never given a
            // protocol still reads as Lorvelio.
            get { return m_InternalConfig.GetString("Protocol", "Lorvelio"); }
            set { m_InternalConfig.SetString("Protocol", value); }
        }

        /// <summary>
        /// Get/set if the machine is the right or single machine on a dual uni-directional vewrsion
        /// </summary>
        public bool RightOrSingleMachine
        {
            // Defaults to true, so a machine with no saved setting is treated as the right or
            // single machine.
            get { return m_InternalConfig.GetBool("RightOrSingleMachine", true); }
            set { m_InternalConfig.SetBool("RightOrSingleMachine", value); }
        }

        /// <summary>
        /// Gets/sets the machine kind
        /// </summary>
        public string MachineKind
        {
            get { return m_InternalConfig.GetString("MachineKind", "Lathe"); }
            set { m_InternalConfig.SetString("MachineKind", value); }
        }

        /// <summary>
        /// Provides configuration settings that contains the variables to pull back through the Lorvelio protocol
        /// </summary>
        /// <remarks>Variables are used for Set up confirmation and job confirmation</remarks>
        public LorvelioVariablesConfig MacroVariables;

        /// <summary>
        /// Provides access to the counter configuration for an Lorvelio machine
        /// </summary>
        public Predator.CNCService.Plugins.Standard_Configurations.CountersConfig Counters;

        /// <summary>
        /// Provides access to the spindle and feed address configuration for an Lorvelio machine
        /// </summary>
        public Predator.CNCService.Plugins.Standard_Configurations.SpindleFeedRapidConfig SpindleAndFeed;

        /// <summary>
        /// Provides access to the status address configuration for an Lorvelio machine
        /// </summary>
        public Predator.CNCService.Plugins.Standard_Configurations.MachineStatusConfig MachineStatus;

        /// <summary>
        /// Provides access to the user status address configuration for an Lorvelio machine
        /// </summary>
        public Predator.CNCService.Plugins.Standard_Configurations.ConnectionStatusConfig ConnectionStatus;

        /// <summary>
        /// Provides access to the digital IO address configuration for an Lorvelio machine
        /// </summary>
        /// <remarks>Digital IO is used for Set up confirmation and job confirmation</remarks>
        public Predator.CNCService.Plugins.Standard_Configurations.DigitalIOConfig DigitalIO;

        /// <summary>
        /// Provides access to the overide configuration for an Lorvelio machine
        /// </summary>
        public LorvelioOverrideConfig Overrides;

        /// <summary>
        /// Provides access to the program override configuration for an Lorvelio machine
        /// </summary>
        public Predator.CNCService.Plugins.Standard_Configurations.ProgramOverrideConfig ProgramOverrides;

        /// <summary>
        /// Provides access to the poll speed configuration for an Lorvelio machine
        /// </summary>
        public Predator.CNCService.Plugins.Standard_Configurations.PollSpeedConfig PollTimers;

        /// <summary>
        /// Gets the machine configuration as a DeviceConfig object
        /// </summary>
        /// <returns>The machine configuration as a DeviceConfig object</returns>
        public DeviceConfig MachineConfigToSave()
        {
            // Returns the live instance rather than a copy, so the caller and this object share
            // one config and changes made afterwards show up on both sides.
            return m_InternalConfig;
        }

        /// <summary>
        /// Builds a configuration that holds only the entries to save
        /// </summary>
        /// <returns>The stripped machine configuration</returns>
        public DeviceConfig StripConfiguration()
        {
            // Clones first so that reading the source entries cannot alter the live config while
            // the stripped copy is being built.
            DeviceConfig origConfig = (DeviceConfig)m_InternalConfig.Clone();
            // Only these header fields and the keys listed below carry over, and any other key in
            // the live config is left out of the saved result.
            DeviceConfig stripped = new DeviceConfig
            {
                PerMachineLoggingEnabled = origConfig.PerMachineLoggingEnabled,
                LogPath = origConfig.LogPath,
                DeviceName = origConfig.DeviceName,
                Disabled = origConfig.Disabled,
                Protocol = origConfig.Protocol,
                ProtocolVersion = origConfig.ProtocolVersion,
                ProtocolDllPath = origConfig.ProtocolDllPath,
                PredatorPort = origConfig.PredatorPort,
                PredatorAddress = origConfig.PredatorAddress
            };

            // Each key list writes every named key, so a key that is missing from the source is
            // saved as an empty string instead of being left out. If a key appears in more than
            // one list, the later loop writes it again with the same value.
            foreach (string macroVariablesEntry in Predator.CNCService.Plugins.Standard_Configurations.PollSpeedConfig.EntriesToSave)
            {
                stripped[macroVariablesEntry] = origConfig.GetString(macroVariablesEntry, string.Empty);
            }

            foreach (string macroVariablesEntry in EntriesToSave)
            {
                stripped[macroVariablesEntry] = origConfig.GetString(macroVariablesEntry, string.Empty);
            }

            foreach (string macroVariablesEntry in Predator.CNCService.Plugins.Standard_Configurations.ConnectionStatusConfig.EntriesToSave)
            {
                stripped[macroVariablesEntry] = origConfig.GetString(macroVariablesEntry, string.Empty);
            }

            foreach (string macroVariablesEntry in Predator.CNCService.Plugins.Standard_Configurations.MachineStatusConfig.EntriesToSave)
            {
                stripped[macroVariablesEntry] = origConfig.GetString(macroVariablesEntry, string.Empty);
            }

            foreach (string macroVariablesEntry in Predator.CNCService.Plugins.Standard_Configurations.SpindleFeedRapidConfig.EntriesToSave)
            {
                stripped[macroVariablesEntry] = origConfig.GetString(macroVariablesEntry, string.Empty);
            }
            
            foreach (string macroVariablesEntry in Predator.CNCService.Plugins.Standard_Configurations.CountersConfig.EntriesToSave)
            {
                stripped[macroVariablesEntry] = origConfig.GetString(macroVariablesEntry, string.Empty);
            }

            // Asks for 50 entries to match the count the constructor gave LorvelioVariablesConfig.
            foreach (string macroVariablesEntry in MacroVariables.EntriesToSave(50))
            {
                stripped[macroVariablesEntry] = origConfig.GetString(macroVariablesEntry, string.Empty);
            }

            // Asks for 10 entries to match the count the constructor gave DigitalIOConfig.
            foreach (string macroVariablesEntry in Predator.CNCService.Plugins.Standard_Configurations.DigitalIOConfig.EntriesToSave(10))
            {
                stripped[macroVariablesEntry] = origConfig.GetString(macroVariablesEntry, string.Empty);
            }

            foreach(string overrideEntry in LorvelioOverrideConfig.EntriesToSave)
            {
                stripped[overrideEntry] = origConfig.GetString(overrideEntry, string.Empty);
            }

            // Asks for 10 entries to match the count the constructor gave ProgramOverrideConfig.
            foreach (string programOverrideEntry in Predator.CNCService.Plugins.Standard_Configurations.ProgramOverrideConfig.EntriesToSave(10))
            {
                stripped[programOverrideEntry] = origConfig.GetString(programOverrideEntry, string.Empty);
            }

            return stripped;
        }
    }

    /// <summary>
    /// Reads and writes the status override keys directly on the shared DeviceConfig. Every getter
    /// falls back to a default, so a key that is missing or empty never throws from this class.
    /// </summary>
    public class LorvelioOverrideConfig
    {
        private DeviceConfig m_InternalConfig;

        /// <summary>
        /// Stores a List of config entries on this machine config object
        /// </summary>
        public static readonly List<string> EntriesToSave = new List<string>
        {
            "StatusOverrideType",
            "DigitalIOOverrideOn",
            "DigitalIOOverrideAddress",
            "DigitalIOOverrideBit",
            "DigitalIOAddressType",
            "VariableOverrideOn",
            "VariableOverrideNumber"
        };

        /// <summary>
        /// Constructor, creates an Lorvelio Override Config
        /// </summary>
        /// <param name="config">Configuration file</param>
        public LorvelioOverrideConfig(ref DeviceConfig config)
        {
            m_InternalConfig = config;
        }

        /// <summary>
        /// Get/Set the Status Override type
        /// </summary>
        public StatusOverrideType StatusOverrideType
        {
            get
            {
                // Matching is case-insensitive and accepts several spellings, so hand-edited
                // values such as "macro" or "DigitalIO" still resolve. Any unrecognised text reads
                // as Disable.
                string statusOverrideString = m_InternalConfig.GetString("StatusOverrideType", "Disable");

                switch (statusOverrideString.ToLower())
                {
                    case "digitalio":
                    case "digital io":
                        {
                            return StatusOverrideType.DigitalIO;
                        }
                    case "macro variable":
                    case "macro":
                    case "variable":
                        {
                            return StatusOverrideType.Variable;
                        }
                    case "disable":
                    default:
                        {
                            return StatusOverrideType.Disable;
                        }
                }
            }
            set
            {
                // Writes only the canonical spellings "Digital IO", "Macro Variable" and
                // "Disable", and each of these reads back as the same enum value through the
                // getter above.
                switch (value)
                {
                    case StatusOverrideType.DigitalIO:
                        {
                            m_InternalConfig.SetString("StatusOverrideType", "Digital IO");
                        }
                        break;
                    case StatusOverrideType.Variable:
                        {
                            m_InternalConfig.SetString("StatusOverrideType", "Macro Variable");
                        }
                        break;
                    case StatusOverrideType.Disable:
                    default:
                        {
                            m_InternalConfig.SetString("StatusOverrideType", "Disable");
                        }
                        break;
                }
            }
        }

        /// <summary>
        /// Gets/sets the status override type string. Used to directly set the internal string
        /// </summary>
        public string StatusOverrideTypeAsString
        {
            get
            {
                return m_InternalConfig.GetString("StatusOverrideType", "Disable");
            }
            set
            {
                // Stores the value exactly as given, with no normalising. The StatusOverrideType
                // getter still maps any unknown text to Disable.
                m_InternalConfig.SetString("StatusOverrideType", value);
            }
        }

        /// <summary>
        /// Get/Set the Digital IO Override On Boolean
        /// </summary>
        public string DigitalIOOverrideOn
        {
            get
            {
                // Lowercases the value but does not trim it, so a stored value with spaces around
                // it, such as " low ", reads as high. Unlike the setter, the getter does not
                // accept "on low". Anything not recognised as low reads as "on High (1)".
                string onLowOrHigh = m_InternalConfig.GetString("DigitalIOOverrideOn", "on High (1)");
                onLowOrHigh = onLowOrHigh.ToLower();

                if (onLowOrHigh == "0" || onLowOrHigh == "zero" || onLowOrHigh == "low" || 
                    onLowOrHigh == "false" || onLowOrHigh == "on low (0)" || 
                    onLowOrHigh == "on low(0)")
                {
                    return "on Low (0)";
                }
                else
                {
                    return "on High (1)";
                }
                
            }
            set
            {
                // Throws on a null value. The value is trimmed and lowercased, then always stored
                // as one of the two canonical strings, so what is written always reads back
                // unchanged.
                string onLowOrHigh = value.ToLower().Trim();

                if (onLowOrHigh == "0" || onLowOrHigh == "zero" || onLowOrHigh == "low" ||
                    onLowOrHigh == "false" || onLowOrHigh == "on low (0)" || 
                    onLowOrHigh == "on low(0)" || onLowOrHigh == "on low")
                {
                    m_InternalConfig.SetString("DigitalIOOverrideOn", "on Low (0)");
                }
                else
                {
                    m_InternalConfig.SetString("DigitalIOOverrideOn", "on High (1)");
                }

            }
        }

        /// <summary>
        /// Get/Set the Digital IO Override Address
        /// </summary>
        public ushort DigitalIOOverrideAddress
        {
            get
            {
                // Range 0 to 9999 with a default of 0.
                return m_InternalConfig.GetUShort("DigitalIOOverrideAddress", 0, 0, 9999);
            }
            set
            {
                m_InternalConfig.SetUShort("DigitalIOOverrideAddress", value);
            }
        }

        /// <summary>
        /// Get/Set the Digital IO Override Bit
        /// </summary>
        public string DigitalIOOverrideBit
        {
            get
            {
                // Defaults to "Bit 0" when no bit is stored.
                return m_InternalConfig.GetBitTextForWord("DigitalIOOverrideBit", "Bit 0");
            }
            set
            {
                m_InternalConfig.SetBitTextForWord("DigitalIOOverrideBit", value);
            }
        }

        /// <summary>
        /// Get the Digital IO Override Bit as an index
        /// </summary>
        public int DigitalIOOverrideBitAsIndex { get { return m_InternalConfig.GetBitIndexForWord("DigitalIOOverrideBit"); } }

        /// <summary>
        /// Get/Set the Digital IO Override Address Type
        /// </summary>
        public string DigitalIOOverrideAddressType
        {
            get
            {
                // Uses the key "DigitalIOAddressType", which has no "Override" in it. That is the
                // name listed in EntriesToSave, so renaming the key here means it is no longer
                // saved.
                return m_InternalConfig.GetString("DigitalIOAddressType", "Input");
            }
            set
            {
                m_InternalConfig.SetString("DigitalIOAddressType", value);
            }
        }

        /// <summary>
        /// These must stay identical to the literals used in DigitalIOOverrideOn, because both
        /// properties write the same canonical forms.
        /// </summary>
        private readonly string m_LowText = "on Low (0)";
        private readonly string m_HighText = "on High (1)";

        /// <summary>
        /// Get/Set the variable override on boolean
        /// </summary>
        public string VariableOverrideOn
        {
            get
            {
                string onLowOrHigh = m_InternalConfig.GetString("VariableOverrideOn", "on High (1)");
                onLowOrHigh = onLowOrHigh.ToLower();

                // Unlike DigitalIOOverrideOn, this check also accepts "on low". It still does not
                // trim, so surrounding spaces read as high.
                if (onLowOrHigh == "0" || onLowOrHigh == "zero" || onLowOrHigh == "low" ||
                    onLowOrHigh == "false" || onLowOrHigh == "on low (0)" ||
                    onLowOrHigh == "on low(0)" || onLowOrHigh == "on low")
                {
                    return m_LowText;
                }
                else
                {
                    return m_HighText;
                }

            }
            set
            {
                string onLowOrHigh = value.ToLower().Trim();

                if (onLowOrHigh == "0" || onLowOrHigh == "zero" || onLowOrHigh == "low" ||
                    onLowOrHigh == "false" || onLowOrHigh == "on low (0)" || onLowOrHigh == "on low(0)" ||
                    onLowOrHigh == "on low")
                {
                    m_InternalConfig.SetString("VariableOverrideOn", m_LowText);
                }
                else
                {
                    m_InternalConfig.SetString("VariableOverrideOn", m_HighText);
                }

            }
        }

        /// <summary>
        /// Get/Set the variable override number
        /// </summary>
        public ushort VariableOverrideNumber
        {
            get
            {
                // Range 1 to 9999 with a default of 1, so variable number 0 cannot be configured.
                return m_InternalConfig.GetUShort("VariableOverrideNumber", 1, 1, 9999);
            }
            set
            {
                m_InternalConfig.SetUShort("VariableOverrideNumber", value);
            }
        }
    }

    public class LorvelioVariablesConfig : Predator.CNCService.Plugins.Standard_Configurations.VariablesConfig, Predator.CNCService.Plugins.Standard_Configurations.Interfaces.IVariableConfig
    {
        private DeviceConfig m_InternalConfig;

        /// <summary>
        /// Constructor
        /// </summary>
        public LorvelioVariablesConfig(ref DeviceConfig config,uint entryCount = 50)
            : base(ref config, 50)
        {
            m_InternalConfig = config;
            LoadDefaultItems(entryCount);
        }

        /// <summary>
        /// Configures the list of macro variables to read from the Lorvelio
        /// </summary>
        private void LoadDefaultItems(uint entryCount)
        {
            // Gives entry n a default variable number of n. For example, Entries[0] defaults to
            // variable 1 and Entries[49] to variable 50.
            for (uint i = 1; i <= entryCount; i++)
            {
                Entries[(int)(i - 1)].VariableDefault = i;
            }
        }
    }
}
