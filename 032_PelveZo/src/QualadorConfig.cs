/*
 * Wraps one DeviceConfig and exposes machine settings as typed properties that read and write it
 * by key. Each getter reads the store on every call and supplies a default when the key is absent.
 * Related groups of settings are separate config objects, each built over the same DeviceConfig
 * passed by ref. GetInternalConfig hands back that wrapped instance.
 */
using System.Text;
using System.Windows.Forms;

using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Interfaces;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace PelveZo
{
    public class QualadorConfig
    {
        DeviceConfig m_InternalConfig;

        /// <summary>
        /// The same config instance is stored here and passed to every sub-config, so all of them
        /// work on one shared store.
        /// </summary>
        public QualadorConfig( ref DeviceConfig config)
        {
            m_InternalConfig = config;
            ConnectionStatusConfiguration = new ConnectionStatusConfig(ref config);
            MachineStatus = new MachineStatusConfig(ref config);
            SpindleRapidFeedConfiguration = new SpindleFeedRapidConfig(ref config);
            DigitalIOConfiguration = new DigitalIOConfig(ref config, 10 );
            PollTimers = new PollSpeedConfig(ref config);            
        }

        public DeviceConfig GetInternalConfig()
        {
            return m_InternalConfig;
        }

        public string MachineIP
        {
            get { return m_InternalConfig.GetString("MachineIP", "127.0.0.1"); }
            set { m_InternalConfig.SetString("MachineIP", value); }
        }

        public uint MachinePort
        {
            // The bounds span the whole uint range, so no stored value is ruled out. The default
            // of 4060 matches the EPS writer's default port.
            get { return m_InternalConfig.GetUInt( "MachinePort", 4060, uint.MinValue, uint.MaxValue ); }
            set { m_InternalConfig.SetUInt("MachinePort", value); }
        }

        public uint SpindleHeadSide
        {
            // This getter passes a default of 0 and bounds of 0 and 32 to GetUInt.
            get { return m_InternalConfig.GetUInt("SpindleHeadSide", 0, 0, 32); }
            set { m_InternalConfig.SetUInt("SpindleHeadSide", value); }
        }

        //Standard connection
        public ConnectionStatusConfig ConnectionStatusConfiguration;

        //Machine Status
        public MachineStatusConfig MachineStatus;

        //Spindle/Feed/Rapid
        public SpindleFeedRapidConfig SpindleRapidFeedConfiguration;

        //Digital IO
        public DigitalIOConfig DigitalIOConfiguration;

        //Poll speed configuration
        public PollSpeedConfig PollTimers;
    }
}
