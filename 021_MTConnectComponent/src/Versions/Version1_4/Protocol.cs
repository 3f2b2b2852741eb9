/*
 * Polls a machine-monitoring agent over HTTP (or a file path), parses the returned XML and turns
 * it into state-change text for a parent terminal. SetConfiguration stores the device settings and
 * must run before Connect. Connect normalizes the address into a URI ending in "/current" and
 * builds the overall state machine plus one tag and one threshold state machine per configured
 * entry. Each Poll downloads the document into a fresh Parser and derives one overall machine
 * state. It then appends a line for each enabled counter or override whose state machine returns
 * text, and finally feeds the tag and threshold entries, whose output goes straight to the
 * terminal rather than into the returned string. The m_LastResponseWasError flag is shared by
 * every error path: the first failure sets it and logs, later failures stay quiet, and only a
 * fully successful Poll clears it.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.Net;
using System.IO;
using Predator.Policies;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService;
using Predator.CNCService.Plugins;
using Predator.Net;


namespace MTConnectComponent.Versions.Version1_4
{
	/// <summary>
	/// Keeps all polling state for the device given to SetConfiguration; the lists, parser and
	/// state machine are reused from one poll to the next.
	/// </summary>
	public class Protocol : IProtocolVersion
	{
		/// <summary>
		/// Tag state machines, index-aligned with m_Config.TagStatus: config entry i drives element
		/// i here, so DetermineXPathResponse reads both with the same index. Connect appends to
		/// this list.
		/// </summary>
		private List<TagStateMachine> m_TagStateMachines = new List<TagStateMachine>();
		/// <summary>
		/// Threshold state machines, index-aligned with m_Config.ThresholdStatus in the same way;
		/// they receive numeric values parsed from the document rather than raw text.
		/// </summary>
		private List<SpindleFeedStyleStateMachine> m_ThresholdStateMachines = new List<SpindleFeedStyleStateMachine>();
		/// <summary>
		/// Holds one policy per optional data item; the missing-value paths hand their log call to
		/// that policy's Apply instead of logging directly.
		/// </summary>
		private ReportingPolicies m_ReportingPolicies = new ReportingPolicies();

		/// <summary>
		/// Replaced each time a downloaded document loads, and null until the first load. Every
		/// Is/Get query in a poll reads the latest document, including the one reloaded mid-poll by
		/// the pause check in ProcessState.
		/// </summary>
		private Parser m_Parser;
		private MTConnectTerminal m_ParentTerminal;
		/// <summary>
		/// Set by Connect. While false, GetCurrentWebContent returns null without touching the
		/// network, and RequestAndLoadXML turns that null into MachineError.
		/// </summary>
		private bool m_ValidConnectionInformation = false;
		/// <summary>
		/// Normalized agent URI ending in "/current", built by Connect and used for every download.
		/// </summary>
		private Uri m_ValidatedConnectionUri;
		private MTConnectMachineConfig m_Config;
		private StateMachine m_StateMachine;
		/// <summary>
		/// Set by the first failure in any download, load or evaluation step so that this step's
		/// message is logged, then suppresses further messages until a Poll succeeds; isResponding
		/// reports its inverse.
		/// </summary>
		private bool m_LastResponseWasError;

		/// <summary>
		/// When false, DetermineResponseStates evaluates at most the first 10 tag entries and skips
		/// the threshold entries entirely.
		/// </summary>
		private bool m_EnterpriseFlag = false;

		/// <summary>
		/// Builds one tag state machine per TagStatus entry, in config order; the uint counter
		/// matches the uint indexer of the config collection.
		/// </summary>
		private void SetupStateMachines()
		{
			for(uint i=0; i<m_Config.TagStatus.Entries.Count; i++)
			{
				var sM = new Predator.CNCService.Plugins.State_Machines.TagStateMachine(m_Config.TagStatus[i]);

				sM.ScaledValueSupport = ScaledValueSupportType.FreeVersionNoValueSupportAvailable;
				// The &= can only clear Enabled, never set it: whatever the constructor chose
				// survives only if the config entry is enabled and has a non-empty tag. For
				// example, an enabled entry with Tag "" ends up disabled, and
				// DetermineXPathResponse then skips it on every poll.
				sM.Enabled &= m_Config.TagStatus[i].Enabled && (m_Config.TagStatus[i].Tag != string.Empty);

				m_TagStateMachines.Add(sM);
			}
		
		}

		/// <summary>
		/// Builds one threshold state machine per ThresholdStatus entry, passing the entry's Output
		/// text and ThresholdDelta, with int.MaxValue as the third constructor argument.
		/// </summary>
		private void SetupThresholdStateMachines()
		{
			for (uint i = 0; i < m_Config.ThresholdStatus.Entries.Count; i++)
			{
				var sM = new Predator.CNCService.Plugins.State_Machines.SpindleFeedStyleStateMachine(m_Config.ThresholdStatus[i].Output, m_Config.ThresholdStatus[i].ThresholdDelta, int.MaxValue, ScaledValueSupportType.FreeVersionScaledValuesAvailable);

				sM.ScaledValueSupport = ScaledValueSupportType.FreeVersionNoValueSupportAvailable;
				// Same enable rule as for the tag machines: a disabled entry or an empty tag path
				// switches the machine off.
				sM.Enabled &= m_Config.ThresholdStatus[i].Enabled && (m_Config.ThresholdStatus[i].Tag != string.Empty);

				m_ThresholdStateMachines.Add(sM);
			}

		}

		/// <summary>
		/// Prefixes each message with the protocol version "1.4" and the device name through
		/// Resources.SubLogFormat; with no parent terminal set, the message is dropped. The device
		/// name is read from m_Config, so a configuration must be in place before a
		/// terminal-attached instance logs anything.
		/// </summary>
		private void OnLogError(string message)
		{
			if(m_ParentTerminal != null)
			{
				string errMessage = String.Format(Resources.SubLogFormat, "1.4", m_Config.GetMachineConfig().DeviceName, message);

				m_ParentTerminal.OnLogErrorReceived(errMessage);
			}
		}
		



		public bool Connect()
		{
			OnLogError("SubProtocol Connect.");
			if (m_Config.Address == null)
			{
				// STATEMENT: MTConnectAgent is _NOT_ READY, and is INVALID ... NO ADDRESS!
				m_ValidConnectionInformation = false;
				OnLogError(Resources.InvalidAddressErrorMessage);

				return m_ValidConnectionInformation;
			}

			try
			{
				m_ValidatedConnectionUri = new Uri(m_Config.Address);
				// File URIs carry no host and are therefore exempt; any other URI without a host
				// is pushed into the fallback.
				if (!m_ValidatedConnectionUri.IsFile && m_ValidatedConnectionUri.Host.Length == 0) throw new UriFormatException(); // host:port read as a scheme

				if (!m_ValidatedConnectionUri.AbsoluteUri.EndsWith("/current"))
					m_ValidatedConnectionUri = new Uri(m_ValidatedConnectionUri.AbsoluteUri.TrimEnd('/') + "/current");
			}
			catch (Exception)
			{
				try
				{
					string tmp = m_Config.Address;
					if (!m_Config.Address.StartsWith("http://") && !m_Config.Address.StartsWith("https://"))
						tmp = "http://" + m_Config.Address;

					m_ValidatedConnectionUri = new Uri(tmp);

					if (!m_ValidatedConnectionUri.AbsoluteUri.EndsWith("/current"))
						m_ValidatedConnectionUri = new Uri(m_ValidatedConnectionUri.AbsoluteUri.TrimEnd('/') + "/current");
				}
				catch (Exception ex2)
				{
					m_ValidConnectionInformation = false;
					string mssg2 ="URI Invalid. Invalid Connection.\r\n";
					mssg2 += ex2.Message;
					OnLogError(mssg2);
					return m_ValidConnectionInformation;

				}
			}

			// Reached only with a normalized URI. A new StateMachine replaces the one made by
			// SetConfiguration, and the tag and threshold lists are filled from the current
			// config.
			m_ValidConnectionInformation = true;

			m_StateMachine = new StateMachine(m_Config);

			SetupStateMachines();
			SetupThresholdStateMachines();

			return true;
		}

		/// <summary>
		/// Because of the cast, only an MTConnectTerminal can be attached; any other ITerminal
		/// implementation throws InvalidCastException here.
		/// </summary>
		public void SetParentTerminal(ITerminal parentTerminal)
		{
			m_ParentTerminal = (MTConnectTerminal)parentTerminal;
		}

		/// <summary>
		/// Returns the raw document text, or null when the connection info is invalid or three
		/// attempts in a row fail. The attempts run back to back with no delay. Each uses a client
		/// timeout of the configured Timeout times 1000, so 5 gives 5000. Success returns at once
		/// but does not clear the error latch; Poll does that.
		/// </summary>
		private string GetCurrentWebContent()
		{
			if (!m_ValidConnectionInformation)
			{
				if (!m_LastResponseWasError)
				{
					m_LastResponseWasError = true;
					string s = Resources.InvalidAddressErrorMessage;
					OnLogError(s);
				}
				return null;
			}

			for (int i = 1; i < 4; i++)
			{
				try
				{
                    string content = null;
                    try
                    {
                        using (var wc = new Predator.Net.WebClient((int)m_Config.PollTimers.Timeout * 1000))
                            content = wc.DownloadString(m_ValidatedConnectionUri);
                    }
                    catch (System.Net.WebException wEx)
                    {
                        // When the "/current" URI names a local path that does not exist, the
                        // request is retried once against the raw configured address. This covers,
                        // for example, a file address that gained the suffix in Connect. Double
                        // quotes are swapped for single ones before the comparison, so a message
                        // quoted with either character matches. Any other WebException is rethrown
                        // to the outer handler.
                        string errMessage = "Could not find a part of the path '" + m_ValidatedConnectionUri.LocalPath + "'.";

                        if (wEx.Message.Replace('"', '\'') != errMessage)
                            throw wEx;

                        using (var wc = new Predator.Net.WebClient((int)m_Config.PollTimers.Timeout * 1000))
                            content = wc.DownloadString(m_Config.Address);
                    }

					return content;
				}
				catch (Exception ex)
				{
                    // Only the first failure of an error run is logged, with the outer and inner
                    // exception messages; the loop then goes on to the next attempt.
                    if (!m_LastResponseWasError)
                    {
                        m_LastResponseWasError = true;
                        string innerExceptionMessage = "";
                        if (ex.InnerException != null)
                        {
                            innerExceptionMessage = ex.InnerException.Message;
                        }
                        var errMessage = String.Format(Resources.DownloadPageContentErrorMessage, ex.Message, innerExceptionMessage);
                        OnLogError(errMessage);
                    }
				}
			}

			if(!m_LastResponseWasError)
			{
				m_LastResponseWasError = true;
				var errMessage = Resources.FailedToConnectThreeTimesErrorMessage;
				OnLogError(errMessage);
			}

			return null;
		}

		/// <summary>
		/// True until the first logged failure, and true again after the next successful Poll.
		/// </summary>
		bool IProtocolVersion.isResponding()
		{
			return !m_LastResponseWasError;
		}

		/// <summary>
		/// Loads the document, then builds the response for the configured path. Only a
		/// MachineError result from the load ends the poll early, as a MachineError state change.
		/// </summary>
		string IProtocolVersion.Poll()
		{
			var state_xml = RequestAndLoadXML();

			if (MachineState.MachineError == state_xml)
				return m_StateMachine.ChangeState(MachineState.MachineError);

			string response;

			try
			{
				// The configured path is trimmed here; DetermineResponseState itself falls back to
				// the empty path when this one yields no state.
				response = DetermineResponseState(this.m_Config.Path.Trim());

				// Tag and threshold results go straight to the terminal, not into response, and
				// run after response is built. An exception escaping either call discards response
				// and reports MachineError instead.
				DetermineResponseStates();
			}
			catch(Exception ex)
			{
				if (!m_LastResponseWasError)
				{
					m_LastResponseWasError = true;

					string message = "Error determining response State.\r\n";
					message += ex.Message;

					if (ex.InnerException != null)
					{
						message += ex.InnerException.Message;
					}

					OnLogError(message);
				}

				return m_StateMachine.ChangeState(MachineState.MachineError);
			}

			// Reaching here means the whole poll succeeded, so the latch is cleared and the next
			// failure will be logged again.
			m_LastResponseWasError = false;
			
			return response;
		}

		/// <summary>
		/// Example: with 15 tag entries and no enterprise flag, entries 0 to 9 are evaluated and
		/// the loop breaks at 10. With the flag set, all 15 run, followed by every threshold entry.
		/// </summary>
		private void DetermineResponseStates()
		{
			for (int i = 0; i < m_Config.TagStatus.Entries.Count; i++)
			{
				if (i >= 10 && !m_EnterpriseFlag)
					break;

				DetermineXPathResponse(i);
			}

			if (!m_EnterpriseFlag)
				return;

			for (int i = 0; i < m_Config.ThresholdStatus.Entries.Count; i++)
			{
				DetermineThresholdResponse(i);
			}
		}

		/// <summary>
		/// Evaluates one threshold entry and skips it if its machine is disabled. Any exception is
		/// logged with the 1-based entry number and swallowed, so the remaining entries still run.
		/// The index must fall within the list built by Connect.
		/// </summary>
		private void DetermineThresholdResponse(int index)
		{
			string xPath = m_Config.ThresholdStatus[(uint)index].Tag;
			
			if (!m_ThresholdStateMachines[index].Enabled)
				return;

			try
			{
				ProcessThresholdSelectionOfOneOrMoreNodes(xPath, index);
			}
			catch (Exception ex)
			{
				var innerExceptionMessage = string.Empty;

				if (ex.InnerException != null)
				{
					innerExceptionMessage += ex.InnerException.Message;
				}

				var errMessage = String.Format("Error requesting threshold path #{0} {1}, {2}, {3}", xPath, index + 1, ex.Message, innerExceptionMessage);

				m_ParentTerminal.OnLogErrorReceived(errMessage);
			}
		}

		/// <summary>
		/// Tag counterpart of DetermineThresholdResponse: disabled machines are skipped. An
		/// exception is logged with the machine's StartTemplate, ValueToMatch and
		/// EmptyOutputTemplate and the 1-based entry number, then swallowed.
		/// </summary>
		private void DetermineXPathResponse(int index)
		{
			string xPath = m_Config.TagStatus[(uint)index].Tag;

			if (!m_TagStateMachines[index].Enabled)
				return;

			try
			{
				ProcessSelectionOfOneOrMoreNodes(xPath, index);
			}
			catch (Exception ex)
			{
				var innerExceptionMessage = string.Empty;

				if (ex.InnerException != null)
				{
					innerExceptionMessage += ex.InnerException.Message;
				}

				var errMessage = String.Format(Resources.NodeProcessingErrorMessage, xPath, m_TagStateMachines[index].StartTemplate, m_TagStateMachines[index].ValueToMatch, m_TagStateMachines[index].EmptyOutputTemplate, index + 1, ex.Message, innerExceptionMessage);

				m_ParentTerminal.OnLogErrorReceived(errMessage);
			}
		}

		/// <summary>
		/// Checks the parser's execution predicates in a fixed order and returns the first match,
		/// so if two held at once, say Ready and Active, Ready wins. When none match, the raw
		/// Execution text is logged and Invalid is returned. ProcessState calls this only after
		/// IsExecutionValid has passed.
		/// </summary>
		public ExecutionModeEnum GetExecutionMode(string path="")
		{
			if (m_Parser.IsReady(path))
				return ExecutionModeEnum.Ready;

			if (m_Parser.IsActive(path))
				return ExecutionModeEnum.Active;

			if (m_Parser.IsInterrupted(path))
				return ExecutionModeEnum.Interrupted;

			if (m_Parser.IsStopped(path))
				return ExecutionModeEnum.Stopped;

			if (m_Parser.IsFeedHold(path))
				return ExecutionModeEnum.FeedHold;

			if (m_Parser.IsPrgStopped(path))
				return ExecutionModeEnum.PrgStopped;

			if (m_Parser.IsPrgOptionalStop(path))
				return ExecutionModeEnum.PrgOptionalStop;

			if (m_Parser.IsPrgCompleted(path))
				return ExecutionModeEnum.PrgCompleted;

			var info = m_Parser.GetTagText("Execution", path);

			OnLogError(String.Format(Resources.ExecutionModeFallThroughErrorMessage, info));

			return ExecutionModeEnum.Invalid;
		}

		/// <summary>
		/// Same first-match rule for the controller mode, in the order Auto, Manual, MDI, SemiAuto,
		/// Edit. An unmatched value is logged with its raw ControllerMode text and yields Invalid.
		/// </summary>
		private ControllerModeEnum GetControllerMode(string path="")
		{
			if (m_Parser.IsAutomatic(path))
				return ControllerModeEnum.Auto;

			if (m_Parser.IsManual(path))
				return ControllerModeEnum.Manual;

			if (m_Parser.IsMDI(path))
				return ControllerModeEnum.MDI;

			if (m_Parser.IsSemiAutomatic(path))
				return ControllerModeEnum.SemiAuto;

			if (m_Parser.IsEdit(path))
				return ControllerModeEnum.Edit;

			var info = m_Parser.GetTagText("ControllerMode", path);

			OnLogError(String.Format(Resources.ControllerModeFallThroughErrorMessage, info));

			return ControllerModeEnum.Invalid;
		}

		/// <summary>
		/// Uses only the first node the tag path selects. No match returns without touching the
		/// state machine; otherwise the text drives the machine at this index and its output is
		/// forwarded to the terminal.
		/// </summary>
		public void ProcessSelectionOfOneOrMoreNodes(String xpath, int index)
		{
			var data = m_Parser.SelectFirstNodeText(xpath);

			if (data == null)
				return;

			var s_out = m_TagStateMachines[index].ChangeStateTo(data);

			m_ParentTerminal.OnProtocolReceived(s_out);
		}

		/// <summary>
		/// Like the tag version, but the text must parse as a number in the invariant culture, with
		/// exponents and thousands separators allowed. "1,234.5" becomes 1234.5, while
		/// "UNAVAILABLE" fails to parse and the entry is silently skipped for this poll.
		/// </summary>
		public void ProcessThresholdSelectionOfOneOrMoreNodes(String xpath, int index)
		{
			var data = m_Parser.SelectFirstNodeText(xpath);

			if (data == null)
				return;

			double val = 0.0;

			if (!double.TryParse(data, System.Globalization.NumberStyles.Float | System.Globalization.NumberStyles.AllowThousands, System.Globalization.CultureInfo.InvariantCulture, out val))
				return;

			var s_out = m_ThresholdStateMachines[index].ChangeStateTo(val);

			m_ParentTerminal.OnProtocolReceived(s_out);
		}

		/// <summary>
		/// Chooses the overall state by priority: error first, then unavailable, emergency stop and
		/// alarm, and running otherwise. The unavailable, emergency-stop and alarm conditions each
		/// need their Valid check to pass first. The emergency-stop checks take no path, so they
		/// apply to the document as a whole.
		/// </summary>
		private MachineState GetPartialState(string path)
		{
			if (m_Parser.IsError(path))
				return MachineState.MachineError;

			if (m_Parser.IsAvailableValid(path) && !m_Parser.IsAvailable(path))
				return MachineState.MachineUnavailable;

			if (m_Parser.IsEmergencyStopValid() && m_Parser.IsEmergencyStop())
				return MachineState.MachineEStop;

			if (m_Parser.IsAlarmValid(path) && m_Parser.IsAlarm(path))
				return MachineState.MachineState_Alarm;

			return MachineState.MachineRunning;
		}

		/// <summary>
		/// Returns the state text and a flag. The flag is false only when the controller mode or
		/// execution mode is missing, which tells DetermineResponseState to retry with the empty
		/// path or fall back to unavailable. Error, emergency-stop, unavailable and alarm states
		/// return before either mode is read.
		/// </summary>
		private Tuple<string, bool> ProcessState(string path)
		{
			var machine_state = GetPartialState(path);

			if (machine_state == MachineState.MachineError)
			{
				OnLogError(Resources.ErrorReponseErrorMessage);
				return new Tuple<string, bool>(m_StateMachine.ChangeState(machine_state), true);
			}

			if (machine_state == MachineState.MachineEStop || machine_state == MachineState.MachineUnavailable)
				return new Tuple<string, bool>(m_StateMachine.ChangeState(machine_state), true);

			if (machine_state == MachineState.MachineState_Alarm)
			{
				var code_tmp = m_Parser.GetAlarmCode(path);

				int code = 0;
				// TryParse leaves 0 when the code is not a plain integer, so "E1042" is reported
				// as alarm number 0, with its message and type still intact.
				int.TryParse(code_tmp, out code);

				var message = m_Parser.GetAlarmMessage(path);

				var type = m_Parser.GetAlarmType(path);

				AlarmMessage _Alarm = new AlarmMessage()
				{
					Message = message,
					Number = code,
					Type = type,
				};

				return new Tuple<string, bool>(m_StateMachine.ChangeState(MachineState.MachineState_Alarm, _Alarm), true);
			}

			ControllerModeEnum controller_mode;

			if (m_Parser.IsControllerModeValid(path))
			{
				controller_mode = GetControllerMode(path);
			}
			else
			{
				// With this option on, a missing controller mode is treated as Auto so execution
				// can still be evaluated; otherwise the policy-gated message is logged and no
				// state is produced.
				if (m_Config.ControllerModeMissingEnabled)
				{
					controller_mode = ControllerModeEnum.Auto;
				}
				else
				{
					this.m_ReportingPolicies.ControllerModeMissing.Apply( () => { OnLogError(Resources.ControllerModeMissingDisableNotSet); } );

					return new Tuple<string, bool>(string.Empty, false);
				}
			}

			if (m_Parser.IsExecutionValid(path))
			{
				var execution_mode = GetExecutionMode(path);

				// Single-spindle devices get pause detection; multi-spindle devices skip it and
				// report spindle directions instead.
				if (SpindleHandlingStyleEnum.Spindle_1 == m_Config.SpindleHandlingStyleAsEnum)
				{
					// Pause detection needs EnablePaused and at least one non-blank StartPaused or
					// EndPaused text. It also needs an Active execution mode, an Auto, Manual or
					// SemiAuto controller mode, and a line number in the document.
					if (m_Config.MachineStatus.EnablePaused && (!string.IsNullOrWhiteSpace(m_Config.MachineStatus.StartPaused) || !string.IsNullOrWhiteSpace(m_Config.MachineStatus.EndPaused)))
					{
						if (ExecutionModeEnum.Active == execution_mode)
						{
							if ((ControllerModeEnum.Auto == controller_mode) || (ControllerModeEnum.Manual == controller_mode) || (ControllerModeEnum.SemiAuto == controller_mode))
							{
								if (m_Parser.IsLineNumberValid(path))
								{
									var lineNumber = m_Parser.GetLineNumber(path);

									// Waits half the poll interval and reloads the document to see
									// whether the program line moved. Example: a 2000 ms poll
									// preference sleeps 1000 ms, and if the line number reads the
									// same before and after, the state becomes MachinePaused. The
									// sleep blocks the calling thread, and the reload replaces
									// m_Parser, so everything read later in this poll comes from
									// the newer document.
									System.Threading.Thread.Sleep((int)m_Config.PollTimers.GetPollPreferenceInMilliseconds() / 2);
									var state_xml_recheck = RequestAndLoadXML();

									if (MachineState.MachineError == state_xml_recheck)
									{
										return new Tuple<string, bool>(m_StateMachine.ChangeState(MachineState.MachineError), true);
									}

									// If the line number has vanished from the reloaded document,
									// the ordinary execution/controller state is reported; a
									// changed line number falls through to the same result below.
									if (!m_Parser.IsLineNumberValid(path))
									{
										return new Tuple<string, bool>(m_StateMachine.ChangeState(execution_mode, controller_mode), true);
									}

									var newLineNumber = m_Parser.GetLineNumber(path);

									if (lineNumber == newLineNumber)
									{
										return new Tuple<string, bool>(m_StateMachine.ChangeState(MachineState.MachinePaused), true);
									}
								}
							}
						}
					}

					// Reached when pause detection is off, when one of its conditions fails, or
					// when the line number changed: reports the execution and controller modes
					// only.
					return new Tuple<string, bool>(m_StateMachine.ChangeState(execution_mode, controller_mode), true);
				}
				else
				{
					// Collects one direction per configured spindle from Grid1_4Config, in order.
					// Styles 3, 4 and 5 give three, four and five entries; any other multi-spindle
					// style gives two. Grid1_4Config must hold at least that many entries.
					var spindle_directions = new List<DirectionEnum?>();

					spindle_directions.Add(m_Parser.GetDirection(m_Config.Grid1_4Config[0].SpindleName));

					if (SpindleHandlingStyleEnum.Spindle_1 != m_Config.SpindleHandlingStyleAsEnum)
					{
						spindle_directions.Add(m_Parser.GetDirection(m_Config.Grid1_4Config[1].SpindleName));
					}


					if ((SpindleHandlingStyleEnum.Spindles_3 == m_Config.SpindleHandlingStyleAsEnum) || (SpindleHandlingStyleEnum.Spindles_4 == m_Config.SpindleHandlingStyleAsEnum) || (SpindleHandlingStyleEnum.Spindles_5 == m_Config.SpindleHandlingStyleAsEnum))
					{
						spindle_directions.Add(m_Parser.GetDirection(m_Config.Grid1_4Config[2].SpindleName));
					}

					if ((SpindleHandlingStyleEnum.Spindles_4 == m_Config.SpindleHandlingStyleAsEnum) || (SpindleHandlingStyleEnum.Spindles_5 == m_Config.SpindleHandlingStyleAsEnum))
					{

						spindle_directions.Add(m_Parser.GetDirection(m_Config.Grid1_4Config[3].SpindleName));
					}

					if (SpindleHandlingStyleEnum.Spindles_5 == m_Config.SpindleHandlingStyleAsEnum)
					{
						spindle_directions.Add(m_Parser.GetDirection(m_Config.Grid1_4Config[4].SpindleName));
					}

					
					// The multi-spindle state combines both modes with the direction list, whose
					// position n belongs to the spindle at Grid1_4Config[n].
					return new Tuple<string, bool>(m_StateMachine.ChangeState(execution_mode, controller_mode, spindle_directions), true);
				}

			}
			else
			{
				// Only the empty-path attempt logs a missing execution mode. A poll whose
				// configured path fails and is retried with the empty path therefore logs it once,
				// not twice.
				if (path == String.Empty)
				{
					this.m_ReportingPolicies.ExecutionModeMissing.Apply(() => { OnLogError(Resources.ExecutionMissing); });
				}
				return new Tuple<string, bool>(string.Empty, false);
			}
		}

		/// <summary>
		/// Part ID handling, whose steps most helpers below repeat with their own switch, check,
		/// policy and StateMachine call. A disabled config switch yields "", and a missing value is
		/// reported through its policy and also yields "". Otherwise the value goes to the state
		/// machine, whose blank result is dropped and whose non-blank result gets a newline, so the
		/// outputs join into separate lines.
		/// </summary>
		private string ProcessPartID(string path)
		{
			if (!m_Config.Counters.EnablePartID)
				return string.Empty;

			if (!m_Parser.IsPartIDValid(path))
			{
				this.m_ReportingPolicies.PartIDMissing.Apply(() => { OnLogError(Resources.PartIDMissing); });
				return string.Empty;
			}

			var id_data = m_Parser.GetPartID(path);

			var _out = m_StateMachine.ChangePartID(id_data);

			if (string.IsNullOrWhiteSpace(_out))
				return string.Empty;

			_out += Environment.NewLine;

			return _out;
		}

		private string ProcessPartCount(string path)
		{
			if (!m_Config.Counters.EnablePartCount)
				return string.Empty;

			if (!m_Parser.IsPartCountValid(path))
			{
				this.m_ReportingPolicies.PartCountMissing.Apply(() => { OnLogError(Resources.PartCountMissing); });
				return string.Empty;
			}

			var count_data = m_Parser.GetPartCount(path);

			var _out = m_StateMachine.ChangePartCount(count_data);

			if (string.IsNullOrWhiteSpace(_out))
				return string.Empty;

			_out += Environment.NewLine;

			return _out;
		}

        private string ProcessOperatorID(string path)
        {
            if (!m_Config.Counters.EnableOperatorID)
                return string.Empty;

            if (!m_Parser.IsOperatorIDValid(path))
            {
                this.m_ReportingPolicies.OperatorIDMissing.Apply(() => { OnLogError(Resources.OperatorIDMissing); });
                return string.Empty;
            }

            var id_data = m_Parser.GetOperatorID(path);

            var _out = m_StateMachine.ChangeOperatorID(id_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessLinePower(string path)
        {
            if (!m_Config.Counters.EnableLinePower)
                return string.Empty;

            if (!m_Parser.IsLinePowerValid(path))
            {
                this.m_ReportingPolicies.LinePowerMissing.Apply(() => { OnLogError(Resources.LinePowerMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetLinePower(path);

            var _out = m_StateMachine.ChangeLinePower(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessControlPower(string path)
        {
            if (!m_Config.Counters.EnableControlPower)
                return string.Empty;

            if (!m_Parser.IsControlPowerValid(path))
            {
                this.m_ReportingPolicies.ControlPowerMissing.Apply(() => { OnLogError(Resources.ControlPowerMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetControlPower(path);

            var _out = m_StateMachine.ChangeControlPower(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessEndOfPrimaryBar(string path)
        {
            if (!m_Config.Counters.EnableEndOfPrimaryBar)
                return string.Empty;

            if (!m_Parser.IsEndOfPrimaryBarValid(path))
            {
                this.m_ReportingPolicies.EndOfPrimaryBarMissing.Apply(() => { OnLogError(Resources.EndOfPrimaryBarMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetEndOfPrimaryBar(path);

            var _out = m_StateMachine.ChangeEndOfPrimaryBar(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessEndOfAuxiliaryBar(string path)
        {
            if (!m_Config.Counters.EnableEndOfAuxiliaryBar)
                return string.Empty;

            if (!m_Parser.IsEndOfAuxiliaryBarValid(path))
            {
                this.m_ReportingPolicies.EndOfAuxiliaryBarMissing.Apply(() => { OnLogError(Resources.EndOfAuxiliaryBarMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetEndOfAuxiliaryBar(path);

            var _out = m_StateMachine.ChangeEndOfAuxiliaryBar(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessPowered(string path)
        {
            if (!m_Config.Counters.EnablePowered)
                return string.Empty;

            if (!m_Parser.IsPoweredValid(path))
            {
                this.m_ReportingPolicies.PoweredMissing.Apply(() => { OnLogError(Resources.PoweredMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetPowered(path);

            var _out = m_StateMachine.ChangePowered(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        /// <summary>
        /// Gated by EnableDiameterOffset and reported with the DiameterOffsetMissing message, while
        /// the policy, parser and state-machine calls use the radial-offset names.
        /// </summary>
        private string ProcessRadialOffset(string path)
        {
            if (!m_Config.Counters.EnableDiameterOffset)
                return string.Empty;

            if (!m_Parser.IsRadialOffsetValid(path))
            {
                this.m_ReportingPolicies.RadialOffsetMissing.Apply(() => { OnLogError(Resources.DiameterOffsetMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetRadialOffset(path);

            var _out = m_StateMachine.ChangeRadialOffset(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessLengthOffset(string path)
        {
            if (!m_Config.Counters.EnableLengthOffset)
                return string.Empty;

            if (!m_Parser.IsLengthOffsetValid(path))
            {
                this.m_ReportingPolicies.LengthOffsetMissing.Apply(() => { OnLogError(Resources.LengthOffsetMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetLengthOffset(path);

            var _out = m_StateMachine.ChangeLengthOffset(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessWorkOffset(string path)
        {
            if (!m_Config.Counters.EnableWorkOffset)
                return string.Empty;

            if (!m_Parser.IsWorkOffsetValid(path))
            {
                this.m_ReportingPolicies.WorkOffsetMissing.Apply(() => { OnLogError(Resources.WorkOffsetMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetWorkOffset(path);

            var _out = m_StateMachine.ChangeWorkOffset(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessOperating(string path)
        {
            if (!m_Config.Counters.EnableOperating)
                return string.Empty;

            if (!m_Parser.IsOperatingValid(path))
            {
                this.m_ReportingPolicies.OperatingMissing.Apply(() => { OnLogError(Resources.OperatingMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetOperating(path);

            var _out = m_StateMachine.ChangeOperating(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessWorking(string path)
        {
            if (!m_Config.Counters.EnableWorking)
                return string.Empty;

            if (!m_Parser.IsWorkingValid(path))
            {
                this.m_ReportingPolicies.WorkingMissing.Apply(() => { OnLogError(Resources.WorkingMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetWorking(path);

            var _out = m_StateMachine.ChangeWorking(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessLoaded(string path)
        {
            if (!m_Config.Counters.EnableLoaded)
                return string.Empty;

            if (!m_Parser.IsLoadedValid(path))
            {
                this.m_ReportingPolicies.LoadedMissing.Apply(() => { OnLogError(Resources.LoadedMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetLoaded(path);

            var _out = m_StateMachine.ChangeLoaded(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessMaterial(string path)
        {
            if (!m_Config.Counters.EnableMaterial)
                return string.Empty;

            if (!m_Parser.IsMaterialValid(path))
            {
                this.m_ReportingPolicies.MaterialMissing.Apply(() => { OnLogError(Resources.MaterialMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetMaterial(path);

            var _out = m_StateMachine.ChangeMaterial(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessMaintenanceID(string path)
        {
            if (!m_Config.Counters.EnableMaintenanceID)
                return string.Empty;

            if (!m_Parser.IsMaintenanceIDValid(path))
            {
                this.m_ReportingPolicies.MaintenanceIDMissing.Apply(() => { OnLogError(Resources.MaintenanceIDMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetMaintenanceID(path);

            var _out = m_StateMachine.ChangeMaintenanceID(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessSetupID(string path)
        {
            if (!m_Config.Counters.EnableSetupID)
                return string.Empty;

            if (!m_Parser.IsSetupIDValid(path))
            {
                this.m_ReportingPolicies.SetupIDMissing.Apply(() => { OnLogError(Resources.SetupIDMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetSetupID(path);

            var _out = m_StateMachine.ChangeSetupID(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessWorkHoldingID(string path)
        {
            if (!m_Config.Counters.EnableWorkHoldingID)
                return string.Empty;

            if (!m_Parser.IsWorkHoldingIDValid(path))
            {
                this.m_ReportingPolicies.WorkHoldingIDMissing.Apply(() => { OnLogError(Resources.WorkHoldingIDMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetWorkHoldingID(path);

            var _out = m_StateMachine.ChangeWorkHoldingID(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessPalletID(string path)
        {
            if (!m_Config.Counters.EnablePalletID)
                return string.Empty;

            if (!m_Parser.IsPalletIDValid(path))
            {
                this.m_ReportingPolicies.PalletIDMissing.Apply(() => { OnLogError(Resources.PalletIDMissing); });
                return string.Empty;
            }

            var count_data = m_Parser.GetPalletID(path);

            var _out = m_StateMachine.ChangePalletID(count_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

		/// <summary>
		/// Spindle speed and the next four helpers are switched by SpindleFeedRapidStatus rather
		/// than by Counters.
		/// </summary>
		private string ProcessSpindleSpeed(string path)
		{
			if (!m_Config.SpindleFeedRapidStatus.SpindleEnable )
				return string.Empty;

			if (!m_Parser.IsSpindleSpeedValid(path))
			{
				this.m_ReportingPolicies.SpindleSpeedMissing.Apply(() => { OnLogError(Resources.SpindleSpeedMissing); });
				return string.Empty;
			}

			var spindle_data = m_Parser.GetSpindleSpeed(path);

			var _out = m_StateMachine.ChangeSpindleSpeed(spindle_data);

			if (string.IsNullOrWhiteSpace(_out))
				return string.Empty;

			_out += Environment.NewLine;

			return _out;
		}

		private string ProcessFeedRate(string path)
		{
			if (!m_Config.SpindleFeedRapidStatus.FeedRateEnable)
				return string.Empty;

			if (!m_Parser.IsFeedrateValid(path))
			{
				this.m_ReportingPolicies.FeedRateMissing.Apply(() => { OnLogError(Resources.FeedRateMissing); });
			}

			var data = m_Parser.GetFeedrate(path);

			var _out = m_StateMachine.ChangeFeedrate(data);

			if (string.IsNullOrWhiteSpace(_out))
				return string.Empty;

			_out += Environment.NewLine;

			return _out;
		}

		private string ProcessRapidOverride(string path)
		{
			if (!m_Config.SpindleFeedRapidStatus.RapidOverrideEnable)
				return string.Empty;

			if (!m_Parser.IsRapidOverrideValid(path))
			{
				this.m_ReportingPolicies.RapidOverrideMissing.Apply(() => { OnLogError(Resources.RapidOverrideMissing); });
			}

			var count_data = m_Parser.GetRapidOverride(path);

			var _out = m_StateMachine.ChangeRapidOverride(count_data);

			if (string.IsNullOrWhiteSpace(_out))
				return string.Empty;

			_out += Environment.NewLine;

			return _out;
		}

		private string ProcessFeedRateOverride(string path)
		{
			if (!m_Config.SpindleFeedRapidStatus.FeedRateOverrideEnable)
				return string.Empty;

			if (!m_Parser.IsFeedrateOverrideValid(path))
			{
				this.m_ReportingPolicies.FeedRateOverrideMissing.Apply(() => { OnLogError(Resources.FeedRateOverrideMissing); });
				return string.Empty;
			}

			var count_data = m_Parser.GetFeedrateOverride(path);

			var _out = m_StateMachine.ChangeFeedrateOverride(count_data);

			if (string.IsNullOrWhiteSpace(_out))
				return string.Empty;

			_out += Environment.NewLine;

			return _out;
		}

		private string ProcessSpindleOverride(string path)
		{
			if (!m_Config.SpindleFeedRapidStatus.SpindleOverrideEnable)
				return string.Empty;

			if (!m_Parser.IsSpindleOverrideValid(path))
			{
				this.m_ReportingPolicies.SpindleOverrideMissing.Apply(() => { OnLogError(Resources.SpindleOverrideMissing); });
				return string.Empty;
			}

			var count_data = m_Parser.GetSpindleOverride(path);

			var _out = m_StateMachine.ChangeSpindleOverride(count_data);

			if (string.IsNullOrWhiteSpace(_out))
				return string.Empty;

			_out += Environment.NewLine;

			return _out;
		}

		private string ProcessSpindleLoad(string path)
		{
			if (!m_Config.SpindleFeedRapidStatus.SpindleLoadEnable)
				return string.Empty;

			if (!m_Parser.IsSpindleLoadValid(path))
			{
				this.m_ReportingPolicies.SpindleLoadMissing.Apply(() => { OnLogError(Resources.SpindleLoadMissing); });
				return string.Empty;
			}

			var count_data = m_Parser.GetSpindleLoad(path);

			var _out = m_StateMachine.ChangeSpindleLoad(count_data);

			if (string.IsNullOrWhiteSpace(_out))
				return string.Empty;

			_out += Environment.NewLine;

			return _out;
		}

        /// <summary>
        /// The tool number reaches the state machine through ChangeTool and the program number
        /// through ChangeProgram; the remaining steps match part ID.
        /// </summary>
        private string ProcessToolNumber(string path)
        {
            if (!m_Config.Counters.EnableToolNumber)
                return string.Empty;

            if (!m_Parser.IsToolNumberValid(path))
            {
                this.m_ReportingPolicies.ToolNumberMissing.Apply(() => { OnLogError(Resources.ToolNumberMissing); });
                return string.Empty;
            }

            var tool_data = m_Parser.GetToolNumber(path);

            var _out = m_StateMachine.ChangeTool(tool_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessProgramNumber(string path)
        {
            if (!m_Config.Counters.EnableProgramNumber)
                return string.Empty;

            if (!m_Parser.IsProgramNumberValid(path))
            {
                this.m_ReportingPolicies.ProgramNumberMissing.Apply(() => { OnLogError(Resources.ProgramNumberMissing); });
                return string.Empty;
            }

            var pgm_data = m_Parser.GetProgramNumber(path);

            var _out = m_StateMachine.ChangeProgram(pgm_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessFunctionalMode(string path)
        {
            if (!m_Config.Counters.EnableFunctionalMode)
                return string.Empty;
            if (!m_Parser.IsFunctionalModeValid(path))
            {
                this.m_ReportingPolicies.FunctionalModeMissing.Apply(() => { OnLogError(Resources.FunctionalModeMissing); });
                return string.Empty;
            }

            var fm_data = m_Parser.GetFunctionalMode(path);

            var _out = m_StateMachine.ChangeFunctionalMode(fm_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        /// <summary>
        /// Reads the same line number that the pause check in ProcessState compares, so after a
        /// recheck it reports the value from the reloaded document.
        /// </summary>
        private string ProcessLineNumber(string path)
        {
            if (!m_Config.Counters.EnableLineNumber)
                return string.Empty;
            if (!m_Parser.IsLineNumberValid(path))
            {
                this.m_ReportingPolicies.LineNumberMissing.Apply(() => { OnLogError(Resources.LineNumberMissing); });
                return string.Empty;
            }

            var ln_data = m_Parser.GetLineNumber(path);

            var _out = m_StateMachine.ChangeLineNumber(ln_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

        private string ProcessLineLabel(string path)
        {
            if (!m_Config.Counters.EnableLineLabel)
                return string.Empty;
            if (!m_Parser.IsLineLabelValid(path))
            {
                this.m_ReportingPolicies.LineLabelMissing.Apply(() => { OnLogError(Resources.LineLabelMissing); });
                return string.Empty;
            }

            var lbl_data = m_Parser.GetLineLabel(path);

            var _out = m_StateMachine.ChangeLineLabel(lbl_data);

            if (string.IsNullOrWhiteSpace(_out))
                return string.Empty;

            _out += Environment.NewLine;

            return _out;
        }

		/// <summary>
		/// Builds the poll's response text: the overall state from ProcessState first, then one
		/// line for each counter or override that produced output, in the fixed order below.
		/// Example: a configured path "Device1" with no execution mode makes the whole method rerun
		/// with "", so the counters are read with the empty path too.
		/// </summary>
		private string DetermineResponseState(string path = "")
		{
			string msg = "";
            bool codeFlag = false;

            var kvp = ProcessState(path);
            codeFlag = kvp.Item2;
            msg = kvp.Item1;

            // A path that yields no execution or controller state is retried once with an empty
            // path. The empty-path call cannot recurse again, so there is at most one retry, and
            // no counter is read on the first attempt.
            if (!codeFlag && path != String.Empty)
            {
				return DetermineResponseState(String.Empty);
			}

            // Counters are read only once per poll, after the state question is settled;
            // reordering these calls changes the line order of the response.
            msg += ProcessPartID(path);
			msg += ProcessPartCount(path);
            msg += ProcessLineNumber(path);
            msg += ProcessLineLabel(path);
            msg += ProcessProgramNumber(path);
            msg += ProcessToolNumber(path);
            msg += ProcessLengthOffset(path);
            msg += ProcessRadialOffset(path);
            msg += ProcessWorkOffset(path);
			msg += ProcessSpindleLoad(path);
			msg += ProcessSpindleOverride(path);
			msg += ProcessFeedRateOverride(path);
			msg += ProcessRapidOverride(path);
			msg += ProcessFeedRate(path);
			msg += ProcessSpindleSpeed(path);
            msg += ProcessWorkHoldingID(path);
            msg += ProcessPalletID(path);
            msg += ProcessOperatorID(path);
            msg += ProcessMaintenanceID(path);
            msg += ProcessSetupID(path);
            msg += ProcessMaterial(path);
            msg += ProcessWorking(path);
            msg += ProcessLoaded(path);
            msg += ProcessOperating(path);
            msg += ProcessPowered(path);
            msg += ProcessLinePower(path);
            msg += ProcessControlPower(path);
            msg += ProcessEndOfPrimaryBar(path);
            msg += ProcessEndOfAuxiliaryBar(path);
            msg += ProcessFunctionalMode(path);

			// A non-empty path returns its own result only when the configured path is also
			// non-blank and the state step produced a real state; otherwise the poll falls through
			// to the unavailable state below.
			if (path != String.Empty)
			{
				if (m_Config.Path.Trim() != String.Empty)
				{
					if (codeFlag)
					{
						return msg;
					}
				}
			}

            // Here path is empty: Poll passes the trimmed configured path, so a non-empty path
            // either recursed above or already returned. This check decides the empty-path result.
            if (codeFlag)
            {
                return msg;
            }

			// With no state, the counter lines are still returned, followed by the unavailable
			// state text.
			msg += m_StateMachine.ChangeState(MachineState.MachineUnavailable);

			return msg;
		}

		/// <summary>
		/// Downloads and parses the current document. MachineRunning here is only a "loaded"
		/// signal, not a real machine state; null, empty, malformed or rejected content returns
		/// MachineError. Each failure logs only while the error latch is clear.
		/// </summary>
		private MachineState RequestAndLoadXML()
		{
			string errDetail;
			var xml = string.Empty;
			var doc = new XmlDocument();

			try
			{
				xml = GetCurrentWebContent();
			}
			catch (Exception ex)
			{
                if (!m_LastResponseWasError)
                {
					m_LastResponseWasError = true;

					errDetail = "GetCurrentWebContent Error. \r\n";
					errDetail += ex.Message;

					OnLogError(errDetail);
				}

				// When the download throws, every enabled tag and threshold machine is reset and
				// StillNotConnected is returned.
				foreach (var sM in this.m_TagStateMachines)
				{
					if (sM.Enabled)
						sM.Reset();
				}

				foreach (var sM in this.m_ThresholdStateMachines)
				{
					if (sM.Enabled)
						sM.Reset();
				}

				return MachineState.StillNotConnected;
			}

			// Null comes from GetCurrentWebContent when the address was invalid or all three
			// attempts failed.
			if (xml == null)
			{
				if (!m_LastResponseWasError)
				{
					m_LastResponseWasError = true;

					errDetail = "Webcontent was null. \r\n";

					OnLogError(errDetail);
				}

				return MachineState.MachineError;
			}

			// An empty body is handled like a missing one but logged with its own message.
			if (xml == String.Empty)
			{
				if (!m_LastResponseWasError)
				{
					m_LastResponseWasError = true;

					errDetail = "Webcontent was empty. \r\n";

					OnLogError(errDetail);
				}

				return MachineState.MachineError;
			}

			try
			{
				// Leading whitespace is trimmed because LoadXml rejects any text before an XML
				// declaration.
				doc.LoadXml(xml.Trim());
			}
			catch( XmlException ex )
			{
				if (!m_LastResponseWasError)
				{
					m_LastResponseWasError = true;

					errDetail = "Error Loading webcontent into XML parser.\r\n";
					errDetail += ex.Message;

					if (ex.InnerException != null)
					{
						errDetail += ex.InnerException.Message;
					}

					OnLogError(errDetail);
				}

				return MachineState.MachineError;
			}

			// The parser is replaced before its validity check, so a rejected document still
			// becomes the current m_Parser.
			m_Parser = new Parser(doc);

			if (m_Parser.IsInvalidDoc)
			{
				if (!m_LastResponseWasError)
				{
					m_LastResponseWasError = true;

					errDetail = "XML parsing resulted in null document.\r\n";

					OnLogError(errDetail);
				}

				return MachineState.MachineError;
			}

			return MachineState.MachineRunning;
		}

		/// <summary>
		/// Stores the device settings and the enterprise flag and creates a first StateMachine. It
		/// must run before Connect and Poll, both of which read m_Config; the tag and threshold
		/// lists stay empty until Connect. A null config is logged and returns false, leaving any
		/// earlier settings in place.
		/// </summary>
		public bool SetConfiguration(DeviceConfig config , bool enterpriseFlag)
		{
			if (config == null)
			{
				OnLogError(Resources.ConfigurationInvalidErrorMessage);

				return false;
			}

			m_EnterpriseFlag = enterpriseFlag;

			m_Config = new MTConnectMachineConfig(config);

			m_StateMachine = new StateMachine(m_Config);

			return true;
		}
	}
}
