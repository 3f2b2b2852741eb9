using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Secure;
using Predator.CNCService.Plugins.State_Machines;
using Predator.CNCService.Plugins.Standard_Terminals;
using Predator.Policies;
using Predator.Strings;
using SecureHIDComponent.Configuration;
using System;
using System.Security.Permissions;
using System.Threading;

namespace SecureHIDComponent
{
	[FileIOPermission(SecurityAction.Demand)]
	public class SecureHIDTerminal : PollBasedTerminal
	{
		private HIDConfig m_Configuration;

		private StatusStateMachine m_Status;

		private DoOnlyCount m_ConfigSend = new DoOnlyCount(1);

		public new void OnLogError(string outputMessage, params object[] arg0)
		{
			base.OnLogError(outputMessage, arg0);
		}

		public new void OnMessageReceived(string message, params object[] arg0)
		{
			base.OnMessageReceived(message, arg0);
		}

		/// <summary>
		/// Only NoResponse counts as not responding; Error and Unavailable still report responding.
		/// </summary>
		protected override bool isProtocolResponding()
		{
			if (m_Status.CurrentState == MachineState.NoResponse)
			{
				return false;
			}

			return true;
		}

		protected override void ProtocolPoll()
		{
			var message = string.Empty;
			// An address without a port falls back to 8194.
			var Address = IPParser.CleanPortAndIP(m_Configuration.Address, 8194u);
			var ip = Address.Item1;
			uint port = Address.Item2;

			try
			{
				if (!SecureWrap.Connect(ip, port))

				{
					message = m_Status.ChangeStateTo(MachineState.NoResponse);
					OnMessageReceived(message);
					OnLogTrace("Unable to connect.");
					return;
				}

				message = m_Status.ChangeStateTo(MachineState.Stable);
				OnMessageReceived(message);

				// Runs at most once per count. A settings load or the Configure status resets it, so
				// the settings are sent again on the next poll that connects.
				m_ConfigSend.Apply(() => { OnLogTrace("Sending Configuration"); SendConfiguration(); });

				var busyWait = false;
				var count = 0;
				string[] HIDMessagesStrings = null;

				// Each pass probes once. A busy reply sleeps one minute and repeats; any other
				// reply leaves the loop or returns.
				do {
					count += 1;
					HIDMessagesStrings = SecureWrap.Probe();
					if (HIDMessagesStrings == null)
					{
						OnLogTrace("Probe returned NULL");
						SecureWrap.Disconnect();
						return;
					}

					// A null or empty probe result returns without changing the machine state.
					if (HIDMessagesStrings.GetLength(0) == 0)
					{
						OnLogTrace("Probe result is empty.");
						SecureWrap.Disconnect();
						return;
					}

					var probeMessage = "";
					var probeMessageData = "";
					var clockTime = "";
					var status = SecureWrap.GetResponseStatus(out probeMessage, out probeMessageData, out clockTime);

					if (status != ResponseStatusEnum.OK)
					{
						ReportGetResponseStatus(status);
						// A Configure status means the agent has no settings. Re-arming the
						// one-shot send makes the next connected poll push them again.
						if (status == ResponseStatusEnum.Configure)
						{
							message = m_Status.ChangeStateTo(MachineState.NoResponse);
							OnMessageReceived(message);

							// Reset the m_ConfigSend so it will be sent again on the next Connect.
							m_ConfigSend.Reset(1);

							return;
						}

						if (probeMessageData.Contains(ProbeStatus.Busy))
						{
							Thread.Sleep(new TimeSpan(0, 1, 0));
							OnLogTrace("Probe was busy. waiting again.");
							busyWait = true;

							// Busy Wait exists to handle an issue where the Predator's HID window will possibly block the
							// ability to respond to a probe if it's displaying a modal dialog.  (Or for other reasons.)
							// 
							// Since I didn't want to count on this case always triggering a MachineState.NoResponse,
							// the idea of a busy wait was implemented.  The last 3 strikes on busy sent the device into
							// NoResponse.

							if (count == 3)
							{
								OnLogTrace("Busy wait 3 strikes, this indicates the machine has sent busy for the last 3+ minutes. Reporting no response instead.");
								message = m_Status.ChangeStateTo(MachineState.NoResponse);
								OnMessageReceived(message);
								return;
							}

							continue;
						}

						if (probeMessageData.Contains(ProbeStatus.ProbeFail))
						{
							OnLogTrace("Probe failed");
						}

						if (probeMessageData.Contains(ProbeStatus.Fail))
						{
							OnLogTrace("Probe failed");
						}

						if (probeMessageData.Contains(ProbeStatus.ConfigureFail))
						{
							OnLogTrace("Configuration failed");
						}

						// Any status other than OK, Busy or Configure ends the poll as NoResponse.
						// The fail checks above only add trace lines.
						message = m_Status.ChangeStateTo(MachineState.NoResponse);
						OnMessageReceived(message);
						return;
					}

					// No busy this pass, so done.
					busyWait = false;
				}
				while (busyWait);

				if (m_Status.CurrentState == MachineState.NoResponse)
				{
					message = m_Status.ChangeStateTo(MachineState.Stable);
					OnMessageReceived(message);
				}

				foreach (var HIDMessages in HIDMessagesStrings)
				{
					OnLogTrace("Probe line: '{0}'", HIDMessages);
				}

				ProcessHIDMessages(HIDMessagesStrings);
			}
			catch (Exception e)
			{
				message = m_Status.ChangeStateTo(MachineState.Error);
				OnMessageReceived(message);
				OnLogTrace("Error response: {0}\r\nStack Trace: {1}", e.Message, e.StackTrace);
			}
			finally
			{
				try
				{
					SecureWrap.Disconnect();
				}
				catch
				{
					message = m_Status.ChangeStateTo(MachineState.Error);
					OnMessageReceived(message);
				}
			}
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

		protected override bool ProtocolLoadSettings(DeviceConfig machineConfig)
		{
			if (machineConfig == null) { return false; }

			if (!ValidateConfiguration(machineConfig)) { return false; }

			m_Configuration = new HIDConfig(ref machineConfig);
			m_ConfigSend.Reset(1);

			m_Status = new StatusStateMachine();

			// Machine will be in NoResponse until we connect.
			m_Status.StateStartResponses[MachineState.NoResponse] = m_Configuration.ConnectionStatus.EnableNoResponse ? m_Configuration.ConnectionStatus.StartNoResponse : string.Empty;
			m_Status.StateEndResponses[MachineState.NoResponse] = m_Configuration.ConnectionStatus.EnableNoResponse ? m_Configuration.ConnectionStatus.EndNoResponse : string.Empty;

			// Fired when the probe returns some kind of non-recoverable error.
			m_Status.StateStartResponses[MachineState.Error] = m_Configuration.ConnectionStatus.EnableErrorResponse ? m_Configuration.ConnectionStatus.StartErrorResponse : string.Empty;
			m_Status.StateEndResponses[MachineState.Error] = m_Configuration.ConnectionStatus.EnableErrorResponse ? m_Configuration.ConnectionStatus.EndErrorResponse : string.Empty;

			// Fired when the platform is unavailable.
			m_Status.StateStartResponses[MachineState.Unavailable] = m_Configuration.ConnectionStatus.EnableUnavailable ? m_Configuration.ConnectionStatus.StartUnavailable : string.Empty;
			m_Status.StateEndResponses[MachineState.Unavailable] = m_Configuration.ConnectionStatus.EnableUnavailable ? m_Configuration.ConnectionStatus.EndUnavailable : string.Empty;

			PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();

			EnterpriseFeatureLogging();
			return true;
		}

		private void EnterpriseFeatureLogging()
		{
			// Log a message if there are enterprise regex but we aren't an enterprise install.
			if (isEnterprise())
			{
				return;
			}

			foreach (var regex in m_Configuration.Entries)
			{
				// Entries from index 10 (the 11th, the first one the poll leaves out) are enterprise
				// patterns. They are logged here but still loaded.
				if (regex.Index >= 10 && regex.Enabled)
				{
					OnLogError("Enterprise feature enabled on non-enterprise install: Regex: '{0}' - {1}", regex.Index,
						regex.Regex);
				}
			}
		}

		private void ReportGetResponseStatus(ResponseStatusEnum result)
		{
			// The checks are independent, so a status matching none of them logs nothing.
			if (result == ResponseStatusEnum.NoSecureObject)
			{
				OnLogError("No secure object, probe failed.");
				OnLogTrace("No secure object, probe failed.");
			}

			if (result == ResponseStatusEnum.MemorySize)
			{
				OnLogTrace("Memory error, one of the memory arguments was not large enough.");
			}

			if (result == ResponseStatusEnum.E)
			{
				OnLogError("An Exception occurred while trying to obtain the response");
				OnLogTrace("An Exception occurred while trying to obtain the response");
			}

			if (result == ResponseStatusEnum.NullPointer)
			{
				OnLogTrace("Null pointer on GetResponseStatus.");
			}

			if (result == ResponseStatusEnum.Configure)
			{
				OnLogTrace("Probe failed, no Configuration.");
			}
		}

		private void SendConfiguration()
		{
			// Handle selection of the HID Window.
			if (!m_Configuration.HIDWindowUseHotKey)
			{
				SecureWrap.AddProtocolElement("WNDT", m_Configuration.HIDWindowTitle);
			}
			else
			{
				var key = m_Configuration.HIDHotKey;
				if (string.IsNullOrWhiteSpace(key))
				{
					key = "WIN+H";
				}

				SecureWrap.AddProtocolElement("PKEY", key);
			}

			// Handle selection of the DNC Window.
			if (!m_Configuration.DNCWindowUseHotKey)
			{
				SecureWrap.AddProtocolElement("DWNDT", m_Configuration.DNCWindowTitle);
			}
			else
			{
				var key = m_Configuration.DNCHotKey;
				if (string.IsNullOrWhiteSpace(key))
				{
					key = "WIN+S";
				}

				SecureWrap.AddProtocolElement("DKEY", key);
			}

			// A folder is sent only when it is enabled and not blank.
			if (m_Configuration.WatchFolderEnable)
			{
				if (!string.IsNullOrWhiteSpace(m_Configuration.WatchFolder))
				{
					SecureWrap.AddProtocolElement("WFLDR", m_Configuration.WatchFolder);
				}
			}

			if (m_Configuration.SelectFolderEnable)
			{
				if (!string.IsNullOrWhiteSpace(m_Configuration.SelectFolder))
				{
					SecureWrap.AddProtocolElement("SFLDR", m_Configuration.SelectFolder);
				}
			}


			// 32 * 1024 - 1 = 32767 bytes, which is exactly short.MaxValue, so the length cast on
			// the next line does not overflow.
			var configResult = new byte[32 * 1024 - 1]; // a 32kB wrapper call limitation, but minus one so a trailing 0 can fit
			SecureWrap.Configure(configResult, (short)configResult.Length);
		}

		private void ProcessHIDMessages(string[] predatorHIDMessages)
		{
			// Every enabled pattern is applied to every probe line, so one line can produce
			// several messages.
			foreach (var message in predatorHIDMessages)
			{
				var count = -1;
				foreach (var regex in m_Configuration.Entries)
				{
					count += 1;
					// sending here would indicate that we aren't an enterprise install.
					if (!isEnterprise() && count >= 10)
					{
						break;
					}

					if (regex.Enabled)
					{
						OnMessageReceived(RegexTemplateMessage.ProcessOutput(message, regex.Regex, regex.Output));
					}
				}
			}
		}

		private static bool ValidateConfiguration(DeviceConfig machineConfig)
		{
			if (machineConfig == null)
			{
				return false;
			}

			return true;
		}
	}
}
