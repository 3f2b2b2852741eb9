/*
 * Wraps one device's DeviceConfig and hands that same store to each section object, so every
 * section and the RobotHost property read and write one shared configuration.
 */
using System.Text;
using System.Windows.Forms;

using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace FanucRobotComponent.Configuration
{
	internal class FanucRobotConfiguration
	{
		DeviceConfig m_InternalConfig;

		public DigitalIOConfig DigitalIO;
		public ConnectionStatusConfig ConnectionStatus;
		public MachineStatusConfig MachineStatus;
		public CountersConfig Counters;
		public RegisterConfiguration Registers;
		public PollSpeedConfig PollTimers;

		public string RobotHost
		{
			// When no RobotHost value is stored, reads return 10.0.0.1.
			get { return m_InternalConfig.GetString("RobotHost", "10.0.0.1"); }
			set { m_InternalConfig.SetString("RobotHost", value); }
		}

		/// <summary>
		/// The sections are built only after m_InternalConfig is assigned, because each one takes
		/// that field by reference.
		/// </summary>
		public FanucRobotConfiguration(ref DeviceConfig config)
		{
			m_InternalConfig = config;

			DigitalIO = new DigitalIOConfig(ref m_InternalConfig, 50);
			ConnectionStatus = new ConnectionStatusConfig(ref m_InternalConfig);
			MachineStatus = new MachineStatusConfig(ref m_InternalConfig);
			Counters = new CountersConfig(ref m_InternalConfig);
			Registers = new RegisterConfiguration(ref m_InternalConfig);
			PollTimers = new PollSpeedConfig(ref m_InternalConfig);
		}
	}
}
