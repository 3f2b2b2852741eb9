using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace SelleTor
{
    /// <summary>
    /// Encapsulation of the TeldazoTerminal configuration that is provided within the CNCService.
    /// </summary>
    public class TeldazoMachineConfig
    {
        #region Variables

        //Teldazo configuration. Initialized in the constructor
        private readonly DeviceConfig m_InternalConfig;

        /// <summary>
        /// Initializes the IP Configuration Portion of the Terminal Settings UI (TerminalSetupForm.exe)
        /// </summary>
        /// <param name="internalConfig">Provided from CNCService.</param>
        public TeldazoMachineConfig(DeviceConfig internalConfig)
        {
            // The same DeviceConfig is handed by reference to every section, so all of them read
            // and write one shared settings store.
            m_InternalConfig = internalConfig;
            //Setup our counters
            Counters = new CountersConfig(ref m_InternalConfig);

            //Create the Spindle Feed Rate configuration - not used until later
            SpindleFeedRapid = new SpindleFeedRapidConfig(ref m_InternalConfig);

            //Creat the Machine Status configuration object
            MachineStatus = new MachineStatusConfig(ref m_InternalConfig);

            //Create our PollSpeed Config
            PollTimers = new PollSpeedConfig(ref m_InternalConfig);

            //This box is displayed on the UI but not used.
            MachineStatus.OverrideType = "Disabled";

            //Create the Machine Connect Config
            ConnectionStatus = new ConnectionStatusConfig(ref m_InternalConfig);

            //Create the Program Run Overrides
            ProgramOverride = new ProgramOverrideConfig(ref m_InternalConfig);
        }

        /// <summary>
        /// The address provided from the UI (TerminalSetupForm.exe) The address of the machine.
        /// </summary>
        public string Address
        {
            // Falls back to the loopback address when nothing is saved, so this getter never
            // returns null for an unset key.
            get { return m_InternalConfig.GetString(Keys.Address, "127.0.0.1"); }
            set { m_InternalConfig.SetString(Keys.Address, value); }
        }


        /// <summary>
        /// Way of getting collection classes for the various sections of the UI (TerminalSetupForm.exe)
        /// </summary>
        /// 
        public PollSpeedConfig PollTimers;

        /// <summary>
        /// Used by the terminal to switch off tool and program number tracking after a read error.
        /// </summary>
        public CountersConfig Counters;

        /// <summary>
        /// Standard UI Element
        /// </summary>
        public SpindleFeedRapidConfig SpindleFeedRapid;

        /// <summary>
        /// Standard UI Element
        /// </summary>
        public MachineStatusConfig MachineStatus;

        /// <summary>
        /// Standard UI Element
        /// </summary>
        public ConnectionStatusConfig ConnectionStatus;

        /// <summary>
        /// Standard UI Element
        /// </summary>
        public ProgramOverrideConfig ProgramOverride;

        /// <summary>
        /// These are the keys for the key = value pairs in the TerminalSetupForm.exe.config. Should be marked Enterprise if sensitive information
        /// is required. 
        /// </summary>
        private static class Keys
        {
            /// <summary>
            /// IP Address of the machine.
            /// </summary>
            public const string Address = "Address";
        }
        #endregion
    }
}
