/*
 * Presents one Modbus device's settings as typed properties and section objects, all backed by the
 * DeviceConfig given to the constructor. Scalar settings (machine URL, port, odd addressing, unit
 * ID) are read and written through string keys on that store at each access, with a fallback value
 * on read. The section objects for connection status, the four entry kinds, the two threshold
 * kinds and the poll timers are built once in the constructor from the same store, and
 * ModbusStateMachine reads them to build its state machines.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;


namespace ModBusComponent.Configuration
{
	public class ModBusConfig
	{
		/// <summary>
		/// Store behind every key-based property below; GetInternalConfig hands it out for code
		/// that needs the raw settings.
		/// </summary>
		private DeviceConfig m_InternalConfig;

		public ConnectionStatusConfig ConnectionStatusConfiguration;
		public EntryConfig Coils;
		public EntryConfig Inputs;
		public EntryConfig InputRegisters;
		public EntryConfig HoldingRegisters;
		public ThresholdEntryConfig ThresholdInputRegisters;
		public ThresholdEntryConfig ThresholdHoldingRegisters;
		public PollSpeedConfig PollTimers;

		public ModBusConfig (ref DeviceConfig config)
		{
			m_InternalConfig = config;

			ConnectionStatusConfiguration = new ConnectionStatusConfig (ref config);
			Inputs = new EntryConfig (ref config, RequestType.Input, 50u);
			Coils = new EntryConfig (ref config, RequestType.Coil, 50u);
			InputRegisters = new EntryConfig (ref config, RequestType.InputRegister, 50u);
			HoldingRegisters = new EntryConfig (ref config, RequestType.HoldingRegister, 50u);
			ThresholdInputRegisters = new ThresholdEntryConfig (ref config, RequestType.InputRegister, 50u);
			ThresholdHoldingRegisters = new ThresholdEntryConfig (ref config, RequestType.HoldingRegister, 50u);
			PollTimers = new PollSpeedConfig (ref config);
		}

		public DeviceConfig GetInternalConfig()
		{
			return m_InternalConfig;
		}

		public string MachineURL
		{
			get{ return m_InternalConfig.GetString ("MachineURL", ""); }
			set{ m_InternalConfig.SetString ("MachineURL", value); }
		}

		public int Port
		{
			// 502, the standard Modbus TCP port, is the fallback, and the last two arguments keep
			// the value within the valid TCP port range.
			get{ return m_InternalConfig.GetInt ("Port", 502, 1, 65535); }
			set{ m_InternalConfig.SetInt ("Port", value); }
		}
		public bool HasOddAddressing
		{
			get { return m_InternalConfig.GetBool("HasOddAddressing", false); }
			set { m_InternalConfig.SetBool("HasOddAddressing", value); }
		}
		// Raised when HasUnitID is set, so that every binding to it follows (Mono refreshes no other binding on a write).
		public event System.EventHandler HasUnitIDChanged;
		public bool HasUnitID
		{
			get { return m_InternalConfig.GetBool("HasUnitID", false); }
			set { m_InternalConfig.SetBool("HasUnitID", value); HasUnitIDChanged?.Invoke(this, System.EventArgs.Empty); }
		}
		public byte UnitID
		{
			get { return m_InternalConfig.GetByte("UnitID", 0, 0, 255); }
			set { m_InternalConfig.SetByte("UnitID", value); }
		}

	}
}
