/*
 * Polls a robot controller over HTTP for the poll-based terminal host and turns what it reads into
 * state-machine messages. ProtocolLoadSettings must run first. It builds the configuration, the
 * register state machines, the digital IO checks, the status preferences and the poll interval
 * that ProtocolConnect then starts polling with. Each poll downloads the status and register pages
 * and updates the machine state. It then feeds digital IO, program number, program line and
 * register values to their own state machines, passing each returned message to OnMessageReceived.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Terminals;

using Predator.CNCService.Plugins.State_Machines;
using FanucRobotComponent.Configuration;

namespace FanucRobotComponent
{
	public class FanucRobotTerminal : PollBasedTerminal
	{
		DeviceStateMachine m_StateMachine = new DeviceStateMachine();
		FanucRobotConfiguration m_Configuration;
		StatusPreferences m_StatuPrefs;
		/// <summary>
		/// One entry per configured digital IO point. Item1 is Enabled, and Item2 is the
		/// (AddressType, Address) key looked up in the parsed status. The list position matches the
		/// DigitalIOState index.
		/// </summary>
		List<Tuple<bool, Tuple<string, uint>>> m_DigitalIOChecks;
		/// <summary>
		/// Parallel to Registers.Entries: element i tracks register entry i, which ProcessRegisters
		/// relies on when it indexes by position.
		/// </summary>
		List<RegisterStateMachine> m_RegisterStateMachines;

		/// <summary>
		/// The protocol counts as responding once a state other than None or NoResponse has been reached.
		/// </summary>
		protected override bool isProtocolResponding()
		{
			if (m_StateMachine.StatusState.CurrentState == MachineState.None || m_StateMachine.StatusState.CurrentState == MachineState.NoResponse)
				return false;
			
			return true;
		}

		protected override void ProtocolPoll()
		{
			// Both pages must download before anything is parsed; either failure reports NoResponse
			// for this cycle.
			var statusPageDownload = FanucRobotDevice.DownloadStatusPage(m_Configuration.RobotHost);
			if (!statusPageDownload.Item1)
			{
				OnMessageReceived(m_StateMachine.StatusState.ChangeStateTo(MachineState.NoResponse, null));
				return;
			}

			var registerPageDownload = FanucRobotDevice.DownloadRegisterPage(m_Configuration.RobotHost);
			if (!registerPageDownload.Item1)
			{
				OnMessageReceived(m_StateMachine.StatusState.ChangeStateTo(MachineState.NoResponse, null));
				return;
			}

			var parsedStatus = FanucRobotDevice.ParseStatus(statusPageDownload.Item2, m_StatuPrefs);

			BasicAlarmInformation alarm = null;
			// An alarm record is attached only for the Alarm state.
			if (parsedStatus.State == MachineState.Alarm)
			{
				alarm = new BasicAlarmInformation(parsedStatus.AlarmMessage, "Safety Signal", 0);
			}
			string changeState = m_StateMachine.StatusState.ChangeStateTo(parsedStatus.State, alarm);
			OnMessageReceived(changeState);

			// A None state stops the poll after the state message, so no IO, program or register
			// values are sent for that cycle.
			if (parsedStatus.State == MachineState.None)
			{
				return;
			}

			// Checked after the state change, so it fires on the first good poll following a NoResponse.
			if (m_StateMachine.StatusState.PreviousState == MachineState.NoResponse && m_StateMachine.StatusState.CurrentState != MachineState.NoResponse)
			{
				this.OnLogError("No longer receiving 'No Response' from machine.");
			}

			// A failed register parse yields an empty list, so no register messages are sent while
			// the other values still update.
			var parsedRegister = FanucRobotDevice.ParseRegister(registerPageDownload.Item2);
			
			ProcessDigitalIO(parsedStatus);
			ProcessProgram(parsedStatus);
			ProcessLineProgram(parsedStatus);
			ProcessRegisters(parsedRegister.Item2);
		}

		protected override bool ProtocolLoadSettings(DeviceConfig machineConfig)
		{
			m_Configuration = new FanucRobotConfiguration(ref machineConfig);

			m_StateMachine.InitializeStateMachine(ref m_Configuration.MachineStatus, ref m_Configuration.ConnectionStatus);
			m_StateMachine.InitializeProgramNumber(ref m_Configuration.Counters);

			// 20 is only an initial capacity; LoadRegisterStateMachines adds one state machine per
			// register entry.
			m_RegisterStateMachines = new List<RegisterStateMachine>(20);
			LoadRegisterStateMachines(ref m_Configuration);
			LoadDigitalOutputStateMachines(m_Configuration);

			m_StatuPrefs = new StatusPreferences()
			{
				EmergencyStop = m_Configuration.MachineStatus.EnableEmergencyStop,
				Alarm = m_Configuration.MachineStatus.EnableAlarm,
				HandBroken = m_Configuration.MachineStatus.EnableHandBroken,
				FenceBroken = m_Configuration.MachineStatus.EnableFenceBroken,
				FeedHold = m_Configuration.MachineStatus.EnableFeedHold,
				Cycle = m_Configuration.MachineStatus.EnableCycle,
				TeachPendant = m_Configuration.MachineStatus.EnableTeachPendant
			};

			base.PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();

			EnterpriseFeatureLogging();

			return true;
		}

		protected override bool ProtocolConnect()
		{
			StartPolling();
			return true;
		}

		protected override bool ProtocolDisconnect()
		{
			StopPolling();
			return true;
		}

		/// <summary>
		/// Only logs, changing nothing. On a non-enterprise install it reports each enabled digital
		/// IO entry whose Index is 11 or more. The limit that actually applies is in
		/// ProcessDigitalIO, by list position.
		/// </summary>
		void EnterpriseFeatureLogging()
		{
			if (isEnterprise())
			{
				return;
			}

			foreach (var entry in m_Configuration.DigitalIO.Entries)
			{
				if (entry.Index >= 11 && entry.Enabled)
				{
					string message = "Enterprise feature enabled on non-enterprise install: Digital IO: '{0}' - {1}";
					base.OnLogError(message, entry.Index, entry.Address);
				}
			}
		}

		void LoadRegisterStateMachines(ref FanucRobotConfiguration config)
		{
			int index = 0;

			foreach (var register in config.Registers.Entries)
			{
				m_RegisterStateMachines.Add(new RegisterStateMachine(register.Output));
				m_RegisterStateMachines[index].Enabled = register.Enabled;
				
				index++;
			}
		}

		void LoadDigitalOutputStateMachines(FanucRobotConfiguration config)
		{
			m_DigitalIOChecks = new List<Tuple<bool, Tuple<string, uint>>>();

			int index = 0;
			foreach (var entry in config.DigitalIO.Entries)
			{
				m_DigitalIOChecks.Add(new Tuple<bool, Tuple<string, uint>>(entry.Enabled, new Tuple<string, uint>(entry.AddressType, entry.Address)));
				LoadDigitalOutputIndex(index, entry.Enabled, entry.Low, entry.High);

				index++;
			}
		}

		/// <summary>
		/// Replaces the state machine at this position with a new one, so loading settings again
		/// discards earlier digital IO state.
		/// </summary>
		void LoadDigitalOutputIndex(int index, bool enabled, string low, string high)
		{
			m_StateMachine.DigitalIOState[index] = new HighLowStateMachine();
			m_StateMachine.DigitalIOState[index].Enabled = enabled;
			m_StateMachine.DigitalIOState[index].HighTemplate = high;
			m_StateMachine.DigitalIOState[index].LowTemplate = low;
		}

		/// <summary>
		/// Walks the entries by position so that index matches m_RegisterStateMachines. It skips
		/// disabled entries and addresses past the parsed list. Because the parsed list has an
		/// empty slot 0, RegisterAddress 3 reads the value from the page's third data line.
		/// </summary>
		void ProcessRegisters(List<string> parsedRegister)
		{
			int index = -1;
			foreach (var register in m_Configuration.Registers.Entries)
			{
				index++;

				if (!register.Enabled)
				{
					continue;
				}

				if (register.RegisterAddress >= parsedRegister.Count)
				{
					continue;
				}

				string returnValue = m_RegisterStateMachines[index].ChangeStateTo(parsedRegister[(int)register.RegisterAddress]);
				OnMessageReceived(returnValue);
			}
		}

		/// <summary>
		/// With no active program the state machine receives an empty string in place of a program
		/// number.
		/// </summary>
		void ProcessProgram(ParsedRobotStatus parsedStatus)
		{
			if (!m_StateMachine.ProgramNumberState.Enabled)
			{
				return;
			}

			string programNumber = string.Empty;
			if (parsedStatus.HasActiveProgram)
			{
				programNumber = parsedStatus.CurrentProgram;
			}

			string returnValue = m_StateMachine.ProgramNumberState.ChangeStateTo(programNumber);
			OnMessageReceived(returnValue);
		}

		/// <summary>
		/// As ProcessProgram, but sends ProgramLineNumber as text, or an empty string with no
		/// active program.
		/// </summary>
		void ProcessLineProgram(ParsedRobotStatus parsedStatus)
		{
			if (!m_StateMachine.ProgramLineNumberState.Enabled)
			{
				return;
			}

			string lineNumber = string.Empty;
			if (parsedStatus.HasActiveProgram)
			{
				lineNumber = parsedStatus.ProgramLineNumber.ToString();
			}

			string returnValue = m_StateMachine.ProgramLineNumberState.ChangeStateTo(lineNumber);
			OnMessageReceived(returnValue);
		}

		/// <summary>
		/// Enabled points are looked up by (AddressType, Address), and a point missing from the
		/// parsed status sends nothing. On a non-enterprise install the loop stops at the first
		/// enabled point at list position 10 or later, so only positions 0 to 9 are reported. Each
		/// message gets \r\n appended, which the other Process methods do not add.
		/// </summary>
		private void ProcessDigitalIO(ParsedRobotStatus parsedStatus)
		{
			bool ioPointValue;

			int index = -1;
			foreach (var value in m_DigitalIOChecks)
			{
				index++;
				if (!value.Item1)
				{
					continue;
				}

				if (index >= 10 && !this.isEnterprise())
				{
					break;
				}

				if (parsedStatus.DigitalIOStatus.TryGetValue(value.Item2, out ioPointValue))
				{
					string output = m_StateMachine.DigitalIOState[index].ChangeStateTo(ioPointValue);
					OnMessageReceived(output + "\r\n");
				}
			}
		}
	}
}
