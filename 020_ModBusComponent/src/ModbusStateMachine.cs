/*
 * Turns a ModBusConfig into runtime state machines, one per configured entry, grouped by kind: a
 * status machine, high/low machines for coils and inputs, program-part-line style machines for
 * input and holding registers, and spindle-feed style machines for the two threshold register
 * kinds. LoadStateMachines is the entry point and runs one private loader per kind, each copying
 * templates and the enabled flag from the matching config section. The public properties expose
 * the lists, and the Reset methods reset each machine of one kind without rebuilding its list.
 */
using Predator.CNCService.Plugins.State_Machines;
using System;
using System.Collections.Generic;
using ModBusComponent.Configuration;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace ModBusComponent
{
	public class ModbusStateMachine
	{
		/// <summary>
		/// Starts as a fresh machine; LoadStatusStateMachine writes into its response tables rather
		/// than replacing it, so a machine given through Status receives later loads.
		/// </summary>
		private StatusStateMachine m_StatusMachine = new StatusStateMachine ();
		private List<HighLowStateMachine> m_CoilStates = new List<HighLowStateMachine>();
		private List<HighLowStateMachine> m_InputStates = new List<HighLowStateMachine> ();
		private List<ProgramPartLineStyleStateMachine> m_HoldingRegisterStates = new List<ProgramPartLineStyleStateMachine>();
		private List<ProgramPartLineStyleStateMachine> m_InputRegisterStates = new List<ProgramPartLineStyleStateMachine>();
		private List<SpindleFeedStyleStateMachine> m_ThresholdHoldingRegisterStates = new List<SpindleFeedStyleStateMachine>();
		private List<SpindleFeedStyleStateMachine> m_ThresholdInputRegisterStates = new List<SpindleFeedStyleStateMachine>();

		public StatusStateMachine Status
		{
			get { return m_StatusMachine; }
			set { m_StatusMachine = value; }
		}

		/// <summary>
		/// Each list setter swaps the whole list; a later LoadStateMachines clears and refills
		/// whichever list is current, and the Reset methods walk that one too.
		/// </summary>
		public List<HighLowStateMachine> Coils
		{
			get { return m_CoilStates; }
			set { m_CoilStates = value; }
		}

		public List<HighLowStateMachine> Inputs
		{
			get { return m_InputStates; }
			set { m_InputStates = value; }
		}

		public List<ProgramPartLineStyleStateMachine> HoldingRegisters
		{
			get { return m_HoldingRegisterStates; }
			set { m_HoldingRegisterStates = value; }
		}

		public List<ProgramPartLineStyleStateMachine> InputRegisters
		{
			get { return m_InputRegisterStates; }
			set { m_InputRegisterStates = value; }
		}

		public List<SpindleFeedStyleStateMachine> ThresholdHoldingRegisters
		{
			get { return m_ThresholdHoldingRegisterStates; }
			set { m_ThresholdHoldingRegisterStates = value; }
		}        
	
		public List<SpindleFeedStyleStateMachine> ThresholdInputRegisters
		{
			get { return m_ThresholdInputRegisterStates; }
			set { m_ThresholdInputRegisterStates = value; }
		}

		private void LoadStatusStateMachine(ref ConnectionStatusConfig config)
		{
			// A disabled response is stored as an empty string rather than left alone, so turning
			// a response off on reload wipes the earlier text. Only the NoResponse and Error
			// entries are written here; other states keep whatever the tables already held.
			m_StatusMachine.StateStartResponses[MachineState.NoResponse] = config.EnableNoResponse ? config.StartNoResponse : String.Empty;
			m_StatusMachine.StateEndResponses[MachineState.NoResponse] = config.EnableNoResponse ? config.EndNoResponse : String.Empty;

			m_StatusMachine.StateStartResponses[MachineState.Error] = config.EnableErrorResponse ? config.StartErrorResponse : String.Empty;
			m_StatusMachine.StateEndResponses[MachineState.Error] = config.EnableErrorResponse ? config.EndErrorResponse : String.Empty;
		}

		private void LoadCoilStateMachines(ref EntryConfig coilConfig)
		{
			// With three coil entries the loop builds exactly three machines, the i-th from entry
			// i, and with no entries the list is left empty.
			m_CoilStates.Clear();
			for (uint i = 0; i < coilConfig.Entries.Count; i++)
			{
				HighLowStateMachine m = new HighLowStateMachine ();
				// Start becomes the high-state template and End the low-state one.
				m.HighTemplate = coilConfig [i].Start;
				m.LowTemplate = coilConfig [i].End;
				m.Enabled = coilConfig [i].Enabled;
				m_CoilStates.Add (m);
			}
		}

		private void LoadInputStateMachines(ref EntryConfig inputConfig)
		{
			// Same mapping as coils: Start for the high state, End for the low state.
			m_InputStates.Clear();
			for (uint i = 0; i < inputConfig.Entries.Count; i++)
			{
				HighLowStateMachine m = new HighLowStateMachine ();
				m.HighTemplate = inputConfig [i].Start;
				m.LowTemplate = inputConfig [i].End;
				m.Enabled = inputConfig [i].Enabled;
				m_InputStates.Add (m);
			}
		}

		private void LoadInputRegisterStateMachines(ref EntryConfig registerConfig)
		{
			m_InputRegisterStates.Clear();
			for (uint i = 0; i < registerConfig.Entries.Count;i++)
			{
				ProgramPartLineStyleStateMachine m = new ProgramPartLineStyleStateMachine (registerConfig [i].Start, registerConfig [i].End, DeltaSupportType.Disabled, ScaledValueSupportType.Disabled);
				// The constructor is given scaling disabled, then scaling is switched to
				// ScaleValue here, while delta support stays disabled.
				m.ScaledValueSupport = ScaledValueSupportType.ScaleValue;
				m.Enabled = registerConfig [i].Enabled;
				m_InputRegisterStates.Add (m);
			}
		}

		private void LoadHoldingRegisterStateMachines(ref EntryConfig registerConfig)
		{
			m_HoldingRegisterStates.Clear();
			for (uint i = 0; i < registerConfig.Entries.Count;i++)
			{
				ProgramPartLineStyleStateMachine m = new ProgramPartLineStyleStateMachine (registerConfig [i].Start, registerConfig [i].End, DeltaSupportType.Disabled, ScaledValueSupportType.Disabled);
				// Same setup as the input registers above.
				m.ScaledValueSupport = ScaledValueSupportType.ScaleValue;
				m.Enabled = registerConfig [i].Enabled;
				m_HoldingRegisterStates.Add (m);
			}
		}

		private void LoadThresholdInputRegisterStateMachines(ref ThresholdEntryConfig registerConfig)
		{
			m_ThresholdInputRegisterStates.Clear();
			for (uint i = 0; i < registerConfig.Entries.Count;i++)
			{
				// The entry's Output and Threshold feed the constructor; as with the plain
				// registers, scaling starts disabled and is turned on just after.
				SpindleFeedStyleStateMachine m = new SpindleFeedStyleStateMachine(registerConfig [i].Output, registerConfig [i].Threshold, Int32.MaxValue, ScaledValueSupportType.Disabled);
				m.ScaledValueSupport = ScaledValueSupportType.ScaleValue;
				m.Enabled = registerConfig [i].Enabled;
				m_ThresholdInputRegisterStates.Add (m);
			}
		}

		private void LoadThresholdHoldingRegisterStateMachines(ref ThresholdEntryConfig registerConfig)
		{
			m_ThresholdHoldingRegisterStates.Clear();
			for (uint i = 0; i < registerConfig.Entries.Count;i++)
			{
				SpindleFeedStyleStateMachine m = new SpindleFeedStyleStateMachine (registerConfig [i].Output, registerConfig [i].Threshold, Int32.MaxValue, ScaledValueSupportType.Disabled);
				m.ScaledValueSupport = ScaledValueSupportType.ScaleValue;
				m.Enabled = registerConfig [i].Enabled;
				m_ThresholdHoldingRegisterStates.Add (m);
			}
		}

		/// <summary>
		/// Each Load method clears its list before filling it, so a second load keeps the index
		/// match with the config entries.
		/// </summary>
		internal void LoadStateMachines(ref ModBusConfig config)
		{
			// Each call clears and fills only its own list or the status tables, so these calls do
			// not depend on one another's order.
			LoadStatusStateMachine (ref config.ConnectionStatusConfiguration);
			LoadInputStateMachines (ref config.Inputs);
			LoadCoilStateMachines (ref config.Coils);
			LoadInputRegisterStateMachines (ref config.InputRegisters);
			LoadHoldingRegisterStateMachines (ref config.HoldingRegisters);
			LoadThresholdInputRegisterStateMachines (ref config.ThresholdInputRegisters);
			LoadThresholdHoldingRegisterStateMachines (ref config.ThresholdHoldingRegisters);
		}

		public void ResetCoils()
		{
			// Reset leaves the list's length and order alone, so the machines stay matched to
			// their config entries; only LoadStateMachines changes which machines are in it.
			foreach(HighLowStateMachine hlstate in m_CoilStates)
			{
				hlstate.Reset ();
			}
		}

		public void ResetInputs()
		{
			foreach(HighLowStateMachine hlstate in m_InputStates)
			{
				hlstate.Reset ();
			}
		}

		public void ResetInputRegisters()
		{
			foreach (ProgramPartLineStyleStateMachine pstate in m_InputRegisterStates) 
			{
				pstate.Reset ();
			}
		}

		public void ResetHoldingRegisters()
		{
			foreach (ProgramPartLineStyleStateMachine pstate in m_HoldingRegisterStates) 
			{
				pstate.Reset ();
			}
		}

		public void ResetThresholdInputRegisters()
		{
			foreach (SpindleFeedStyleStateMachine sfstate in m_ThresholdInputRegisterStates) 
			{
				sfstate.Reset ();
			}
		}

		/// <summary>
		/// Mirrors ResetThresholdInputRegisters for the machines built from the holding-register
		/// threshold entries.
		/// </summary>
		public void ResetThresholdHoldingRegisters()
		{
			foreach (SpindleFeedStyleStateMachine sfstate in m_ThresholdHoldingRegisterStates) 
			{
				sfstate.Reset ();
			}
		}
	}
}
