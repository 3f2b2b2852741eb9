/*
 * Turns raw readings from a machine into response text by keeping one small state machine per
 * tracked value, each of which returns text for the change it receives. The constructor reads the
 * machine configuration once and builds every sub-machine from its templates and enable flags.
 * After that, callers feed string readings to the Change methods, which drop the literal
 * "UNAVAILABLE", parse numeric readings with the invariant culture and return whatever the
 * sub-machine produces. The two ChangeState overloads share the connection/alarm status machine
 * and the remembered controller and execution modes, so a call to one changes what the next call
 * to the other emits.
 */
using System;
using System.Globalization;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace MTConnectComponent.Versions.Version1_1
{
	public class StateMachine
	{
		/// <summary>
		/// Kept for the object's lifetime; the constructor passes it and its sub-sections by ref to
		/// the Load methods.
		/// </summary>
		private readonly MTConnectMachineConfig m_Config;

		//Counters
		private ProgramPartLineStyleStateMachine m_PartCount;
		private ProgramPartLineStyleStateMachine m_Program;
		private ProgramPartLineStyleStateMachine m_LineNumber;
		private ProgramPartLineStyleStateMachine m_PartID;
		private ProgramPartLineStyleStateMachine m_ToolNumber;
		private ProgramPartLineStyleStateMachine m_PalletID;
		private ProgramPartLineStyleStateMachine m_OperatorID; 

		//Power State
		private HighLowStateMachine m_PowerState;

		//Spindle / FRO Status
		private SpindleFeedStyleStateMachine m_FeedRateState;
		private SpindleFeedStyleStateMachine m_SpindleState;
		private SpindleFeedStyleStateMachine m_SpindleLoadState;
		private StartEndOverrideStateMachine m_FeedrateOverride;
		private StartEndOverrideStateMachine m_RapidOverride;
		private StartEndOverrideStateMachine m_SpindleOverride;

		//Control/Execution Mode
		private ControllerModeEnum m_CurrentControllerMode = ControllerModeEnum.Invalid;
		/// <summary>
		/// Invalid means no mode has been recorded yet, or ChangeState(MachineState) has cleared
		/// it, so the next valid mode report cannot compare equal and emits its grid text.
		/// </summary>
		private ExecutionModeEnum m_CurrentExecutionMode = ExecutionModeEnum.Invalid;
		/// <summary>
		/// Indexed [execution row, controller column]: rows 0-3 are Ready, Active, Interrupted and
		/// Stopped, columns 0-3 are Auto, Manual, MDI and SemiAuto. ChangeState casts the enums
		/// straight to indices, so their numeric values must match this layout; for example,
		/// execution 1 with controller 2 reads MDIActive.
		/// </summary>
		private readonly string[,] m_ResponseMatrix = new string[4,4];

		/// <summary>
		/// Tracks connection, emergency and alarm states alongside PowerOn and Active, using the
		/// start and end texts that LoadConnectionStatus installs.
		/// </summary>
		private StatusStateMachine m_MachineStatus = new StatusStateMachine();

		/// <summary>
		/// The grid and status texts are loaded before the counters and speed machines, and each
		/// Load method replaces the field it builds, so calling one again later discards that
		/// machine's previous state.
		/// </summary>
		public StateMachine(MTConnectMachineConfig config)
		{
			m_Config = config;
			LoadResponseMatrix(ref m_Config.Grid1_1Config);
			LoadConnectionStatus(ref m_Config);
			LoadCounters(ref m_Config.Counters);
			LoadFeedrateOverride(ref m_Config);
			LoadRapidOverride(ref m_Config);
			LoadSpindleOverride(ref m_Config);
			LoadSpindleLoad(ref m_Config);
			LoadRapid(ref m_Config);
			LoadSpindle(ref m_Config);
		}

		public void LoadSpindleLoad(ref MTConnectMachineConfig config)
		{
			// No maximum is configured for spindle load, so int.MaxValue fills the slot that
			// LoadSpindle and LoadRapid fill with a configured maximum.
			m_SpindleLoadState = new SpindleFeedStyleStateMachine(config.SpindleFeedRapidStatus.SpindleLoadOutput, config.SpindleFeedRapidStatus.SpindleLoadDeltaThreshold, int.MaxValue, ScaledValueSupportType.ScaledValueProvided);
			// Built with ScaledValueProvided and then switched to ConvertToInteger, the same two
			// steps used for spindle speed and feed rate.
			m_SpindleLoadState.ScaledValueSupport = ScaledValueSupportType.ConvertToInteger;
			// &= can only narrow Enabled: the configuration flag can switch the machine off, but
			// it cannot switch on a machine that the constructor left disabled.
			m_SpindleLoadState.Enabled &= config.SpindleFeedRapidStatus.SpindleLoadEnable;
		}

		public void LoadSpindle(ref MTConnectMachineConfig config)
		{
			m_SpindleState = new SpindleFeedStyleStateMachine(config.SpindleFeedRapidStatus.SpindleOutput, config.SpindleFeedRapidStatus.SpindleDeltaThreshold, config.SpindleFeedRapidStatus.SpindleMaximum, ScaledValueSupportType.ScaledValueProvided);
			m_SpindleState.ScaledValueSupport = ScaledValueSupportType.ConvertToInteger;
			m_SpindleState.Enabled &= config.SpindleFeedRapidStatus.SpindleEnable;
		}

		/// <summary>
		/// Builds the feed-rate machine from the FeedRate settings; no separate rapid-speed machine
		/// exists.
		/// </summary>
		private void LoadRapid(ref MTConnectMachineConfig config)
		{
			m_FeedRateState = new SpindleFeedStyleStateMachine(config.SpindleFeedRapidStatus.FeedRateOutput, config.SpindleFeedRapidStatus.FeedRateDeltaThreshold, config.SpindleFeedRapidStatus.FeedRateMaximum, ScaledValueSupportType.ScaledValueProvided);
			m_FeedRateState.ScaledValueSupport = ScaledValueSupportType.ConvertToInteger;
			m_FeedRateState.Enabled &= config.SpindleFeedRapidStatus.FeedRateEnable;
		}

		/// <summary>
		/// Override machines take a start and an end template and receive whole percentages from
		/// the Change*Override methods.
		/// </summary>
		private void LoadRapidOverride(ref MTConnectMachineConfig config)
		{
			m_RapidOverride = new StartEndOverrideStateMachine(config.SpindleFeedRapidStatus.StartRapidOverride, config.SpindleFeedRapidStatus.EndRapidOverride);
			m_RapidOverride.Enabled &= config.SpindleFeedRapidStatus.RapidOverrideEnable;
		}

		private void LoadSpindleOverride(ref MTConnectMachineConfig config)
		{
			m_SpindleOverride = new StartEndOverrideStateMachine(config.SpindleFeedRapidStatus.StartSpindleOverride, config.SpindleFeedRapidStatus.EndSpindleOverride);
			m_SpindleOverride.Enabled &= config.SpindleFeedRapidStatus.SpindleOverrideEnable;
		}

		private void LoadFeedrateOverride(ref MTConnectMachineConfig config)
		{
			m_FeedrateOverride = new StartEndOverrideStateMachine(config.SpindleFeedRapidStatus.StartFeedRateOverride, config.SpindleFeedRapidStatus.EndFeedRateOverride);
			m_FeedrateOverride.Enabled &= config.SpindleFeedRapidStatus.FeedRateOverrideEnable;
		}


		/// <summary>
		/// A disabled state gets string.Empty for both its start text and its end text. States not
		/// set here, such as PowerOn and Active, keep whatever the status machine already holds.
		/// </summary>
		private void LoadConnectionStatus(ref MTConnectMachineConfig config)
		{
			m_MachineStatus.StateStartResponses[MachineState.NoResponse] = config.ConnectionStatus.EnableNoResponse ? config.ConnectionStatus.StartNoResponse : string.Empty;
			m_MachineStatus.StateStartResponses[MachineState.Unavailable] = config.ConnectionStatus.EnableUnavailable ? config.ConnectionStatus.StartUnavailable : string.Empty;
			m_MachineStatus.StateStartResponses[MachineState.ErrorResponse] = config.ConnectionStatus.EnableErrorResponse ? config.ConnectionStatus.StartErrorResponse : string.Empty;

			m_MachineStatus.StateStartResponses[MachineState.EMERGENCY] = config.MachineStatus.EnableEmergencyStop ? config.MachineStatus.StartEmergencyStop : string.Empty;
			m_MachineStatus.StateStartResponses[MachineState.Alarm] = config.MachineStatus.EnableAlarm ? config.MachineStatus.StartAlarm : string.Empty;


			m_MachineStatus.StateEndResponses[MachineState.NoResponse] = config.ConnectionStatus.EnableNoResponse ? config.ConnectionStatus.EndNoResponse : string.Empty;
			m_MachineStatus.StateEndResponses[MachineState.Unavailable] = config.ConnectionStatus.EnableUnavailable ? config.ConnectionStatus.EndUnavailable : string.Empty;
			m_MachineStatus.StateEndResponses[MachineState.ErrorResponse] = config.ConnectionStatus.EnableErrorResponse ? config.ConnectionStatus.EndErrorResponse : string.Empty;

			m_MachineStatus.StateEndResponses[MachineState.EMERGENCY] = config.MachineStatus.EnableEmergencyStop ? config.MachineStatus.EndEmergencyStop : string.Empty;
			m_MachineStatus.StateEndResponses[MachineState.Alarm] = config.MachineStatus.EnableAlarm ? config.MachineStatus.EndAlarm : string.Empty;
		}

		/// <summary>
		/// Each configured text fills the cell for its execution row and controller column,
		/// following the layout described on m_ResponseMatrix.
		/// </summary>
		private void LoadResponseMatrix(ref GridConfig config)
		{
			m_ResponseMatrix[0, 0] = config.AutoReady;
			m_ResponseMatrix[1, 0] = config.AutoActive;
			m_ResponseMatrix[2, 0] = config.AutoInterrupted;
			m_ResponseMatrix[3, 0] = config.AutoStopped;

			m_ResponseMatrix[0, 1] = config.ManualReady;
			m_ResponseMatrix[1, 1] = config.ManualActive;
			m_ResponseMatrix[2, 1] = config.ManualInterrupted;
			m_ResponseMatrix[3, 1] = config.ManualStopped;


			m_ResponseMatrix[0, 2] = config.MDIReady;
			m_ResponseMatrix[1, 2] = config.MDIActive;
			m_ResponseMatrix[2, 2] = config.MDIInterrupted;
			m_ResponseMatrix[3, 2] = config.MDIStopped;

			m_ResponseMatrix[0, 3] = config.SemiAutoReady;
			m_ResponseMatrix[1, 3] = config.SemiAutoActive;
			m_ResponseMatrix[2, 3] = config.SemiAutoInterrupted;
			m_ResponseMatrix[3, 3] = config.SemiAutoStopped;

		}

		private void LoadCounters(ref CountersConfig countersConfig)
		{
			// Part count has only a single template; string.Empty takes the place of the end
			// template that the other counters receive.
			m_PartCount = new ProgramPartLineStyleStateMachine(countersConfig.PartCount, string.Empty, DeltaSupportType.DeltaValueProvided, ScaledValueSupportType.ScaledValueProvided);
			m_PartCount.Enabled &= countersConfig.EnablePartCount;

			m_Program = new ProgramPartLineStyleStateMachine(countersConfig.StartProgramNumber, countersConfig.EndProgramNumber, DeltaSupportType.DeltaValueProvided, ScaledValueSupportType.ScaledValueProvided);
			m_Program.Enabled &= countersConfig.EnableProgramNumber;

			m_LineNumber = new ProgramPartLineStyleStateMachine(countersConfig.StartLineNumber, countersConfig.EndLineNumber, DeltaSupportType.DeltaValueProvided, ScaledValueSupportType.ScaledValueProvided);
			m_LineNumber.Enabled &= countersConfig.EnableLineNumber;

			m_PartID = new ProgramPartLineStyleStateMachine(countersConfig.StartPartID, countersConfig.EndPartID, DeltaSupportType.DeltaValueProvided, ScaledValueSupportType.ScaledValueProvided);
			m_PartID.Enabled &= countersConfig.EnablePartID;

			m_ToolNumber = new ProgramPartLineStyleStateMachine(countersConfig.StartToolNumber, countersConfig.EndToolNumber, DeltaSupportType.DeltaValueProvided, ScaledValueSupportType.ScaledValueProvided);
			m_ToolNumber.Enabled &= countersConfig.EnableToolNumber;

			m_PalletID = new ProgramPartLineStyleStateMachine(countersConfig.StartPalletID, countersConfig.EndPalletID, DeltaSupportType.DeltaValueProvided, ScaledValueSupportType.ScaledValueProvided);
			m_PalletID.Enabled &= countersConfig.EnablePalletID;

			m_OperatorID = new ProgramPartLineStyleStateMachine(countersConfig.StartOperatorID, countersConfig.EndOperatorID, DeltaSupportType.DeltaValueProvided, ScaledValueSupportType.ScaledValueProvided);
			m_OperatorID.Enabled &= countersConfig.EnableOperatorID;

			// Unlike the other machines, Enabled is assigned directly from the flag rather than
			// narrowed with &=.
			m_PowerState = new HighLowStateMachine();
			m_PowerState.HighTemplate = countersConfig.HighPowerState;
			m_PowerState.LowTemplate = countersConfig.LowPowerState;
			m_PowerState.Enabled = countersConfig.EnablePowerState;

		}

		/// <summary>
		/// Emits grid text only when the mode pair changes, or when the machine first becomes
		/// Active, and records the new pair in each case that reaches the grid.
		/// </summary>
		public string ChangeState(ExecutionModeEnum executionMode, ControllerModeEnum controllerMode)
		{
			string output;

			int controllerColumn = (int)controllerMode;
			int executionRow = (int)executionMode;
			
			// First mode report after power-on: the status machine moves to Active, but its own
			// text is discarded and only the grid cell is emitted.
			if(m_MachineStatus.CurrentState == MachineState.PowerOn)
			{
				output = StartOnlyOutputText(m_ResponseMatrix[executionRow, controllerColumn]);
				m_MachineStatus.ChangeStateTo(MachineState.Active);
                m_CurrentControllerMode = controllerMode;
                m_CurrentExecutionMode = executionMode;
				return output;
			}
			
			// Coming back from another state such as Alarm or NoResponse: the status machine's
			// transition text comes first, then the grid text, each followed by a CRLF.
			if(m_MachineStatus.CurrentState != MachineState.Active)
			{
				string outputFirst = m_MachineStatus.ChangeStateTo(MachineState.Active);
				string outputSecond = m_ResponseMatrix[executionRow, controllerColumn];
				output = StartAndEndOutputText(outputFirst, outputSecond);

				m_CurrentControllerMode = controllerMode;
				m_CurrentExecutionMode = executionMode;
				return output;
			}

			// Already Active: the call still goes through the status machine, but its returned
			// text is ignored.
			m_MachineStatus.ChangeStateTo(MachineState.Active);
			if(m_CurrentControllerMode == controllerMode && m_CurrentExecutionMode == executionMode)
			{	// No change requried from our Matrix
				return string.Empty;
			}
			
			output = StartOnlyOutputText(m_ResponseMatrix[executionRow, controllerColumn]);
			m_CurrentControllerMode = controllerMode;
			m_CurrentExecutionMode = executionMode;
			return output;


		}

		/// <summary>
		/// Emits the status machine's text for the new state and clears both recorded modes, so the
		/// next ChangeState(mode) call reports the grid cell again.
		/// </summary>
		public string ChangeState(MachineState newState, IAlarm alarm = null)
		{
			string result = StartOnlyOutputText(m_MachineStatus.ChangeStateTo(newState, alarm));
			m_CurrentControllerMode = ControllerModeEnum.Invalid;
			m_CurrentExecutionMode = ExecutionModeEnum.Invalid;
			return result;
		}

		public string ChangeProgram(string newProgramState)
		{
			// The comparison is case-sensitive, so "unavailable" in any other casing is passed on
			// to the counter as an ordinary value.
			if(newProgramState == "UNAVAILABLE")
				return string.Empty;
				
			return m_Program.ChangeStateTo(newProgramState);
		}

		public string ChangePalletID(string newPalletID)
		{
			if(newPalletID == "UNAVAILABLE")
				return string.Empty;

			return m_PalletID.ChangeStateTo(newPalletID);
		}

		public string ChangeOperatorID(string newOperatorID)
		{
			if(newOperatorID == "UNAVAILABLE")
				return string.Empty;

			return m_OperatorID.ChangeStateTo(newOperatorID);
		}


		public string ChangePowerState(string newPowerState)
		{
			if(newPowerState == "UNAVAILABLE")
				return string.Empty;
						
			// Only "ON", in any casing, maps to true; "OFF" and every other text map to false. A
			// null reading throws NullReferenceException here.
			bool state = (newPowerState.ToUpperInvariant() == "ON");
			return m_PowerState.ChangeStateTo(state);
		}






		/// <summary>
		/// Like the other counters, the reading is passed on as text without any parsing.
		/// </summary>
		public string ChangeTool(string newToolState)
		{
			if(newToolState == "UNAVAILABLE")
				return string.Empty;

			return m_ToolNumber.ChangeStateTo(newToolState);
		}


		//Spindle Load, FeedRate, Spindle Speed
		public string ChangeSpindleLoad(string newSpindleLoad)
		{
			if(newSpindleLoad == "UNAVAILABLE")
				return string.Empty;

			double newSpindleLoadd;
			// Float with AllowThousands under the invariant culture accepts input such as
			// "1,234.5" as 1234.5. Text that does not parse returns an empty string and leaves the
			// machine untouched.
			if(double.TryParse(newSpindleLoad, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out newSpindleLoadd))
				return m_SpindleLoadState.ChangeStateTo(newSpindleLoadd);

			return string.Empty;
		}

		public string ChangeFeedrate(string newFeedRate)
		{
			if(newFeedRate == "UNAVAILABLE")
				return string.Empty;

			double newFeedRated;
			if(double.TryParse(newFeedRate, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out newFeedRated))
				return m_FeedRateState.ChangeStateTo(newFeedRated);

			return string.Empty;
		}

		public string ChangeSpindleSpeed(string newSpindleSpeed)
		{
			if(newSpindleSpeed == "UNAVAILABLE")
				return string.Empty;

			double newSpindleSpeedd;
			if(double.TryParse(newSpindleSpeed, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out newSpindleSpeedd))
				return m_SpindleState.ChangeStateTo(newSpindleSpeedd);

			return string.Empty;
		}


		/// <summary>
		/// Line numbers, part IDs and part counts are handed on as strings; any comparison happens
		/// inside the counter machine.
		/// </summary>
		public string ChangeLineNumber(string newLineNumber)
		{
			if(newLineNumber == "UNAVAILABLE")
				return string.Empty;

			return m_LineNumber.ChangeStateTo(newLineNumber);
		}

		public string ChangePartID(string newPartID)
		{
			if(newPartID == "UNAVAILABLE")
				return string.Empty;

			return m_PartID.ChangeStateTo(newPartID);
		}

		public string ChangePartCount(string newPartCount)
		{
			if(newPartCount == "UNAVAILABLE")
				return string.Empty;

			return m_PartCount.ChangeStateTo(newPartCount);
		}

		public string ChangeFeedrateOverride(string feedrateOverride)
		{
			if(feedrateOverride == "UNAVAILABLE")
				return string.Empty;

			double percentage;
			// The cast to short truncates toward zero, so 99.9 becomes 99 and 100.4 becomes 100
			// before the override machine sees the value.
			if(double.TryParse(feedrateOverride, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out percentage))
				return m_FeedrateOverride.ChangeStateTo((short)percentage);

			return string.Empty;
		}

		public string ChangeSpindleOverride(string spindleOverride)
		{
			if(spindleOverride == "UNAVAILABLE")
				return string.Empty;

			double percentage;
			if(double.TryParse(spindleOverride, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out percentage))
				return m_SpindleOverride.ChangeStateTo((short)percentage);

			return string.Empty;
		}

		public string ChangeRapidOverride(string rapidOverride)
		{
			if(rapidOverride == "UNAVAILABLE")
				return string.Empty;

			double percentage;
			if(double.TryParse(rapidOverride, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out percentage))
				return m_RapidOverride.ChangeStateTo((short)percentage);

			return string.Empty;
		}







		/// <summary>
		/// An empty input is returned unchanged, so a disabled or blank template adds no line.
		/// Otherwise the text is escaped and then CRLF is appended.
		/// </summary>
		private string StartOnlyOutputText(string first)
		{
			string response = first;
			if(response != string.Empty)
			{
				response = StringHandling.EscapeSequence(first) + "\r\n";
			}

			return response;
		}

		/// <summary>
		/// Either part is skipped when empty; for example, "A" and "B" become "A\r\nB\r\n". Here
		/// the CRLF separators are added before EscapeSequence runs, whereas StartOnlyOutputText
		/// appends CRLF after escaping, so EscapeSequence also sees these line breaks.
		/// </summary>
		private string StartAndEndOutputText(string first, string second)
		{
			string response = string.Empty;
			if(first != string.Empty)
			{
				response = first + "\r\n";
			}

			if(second != string.Empty)
			{
				response += second + "\r\n";
			}

			response = StringHandling.EscapeSequence(response);
			return response;
		}
	}
}
