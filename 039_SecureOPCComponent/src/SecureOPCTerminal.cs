/*
 * Polls one device per timer tick through SecureWrap and turns its tag values into state-machine
 * messages. Each poll connects and may send a configuration of tag and threshold-tag data
 * elements. It then probes until the device is no longer busy, reads every enabled entry, and
 * passes each value to TagDeviceStateMachine, raising the returned text through OnMessageReceived.
 * ProtocolLoadSettings must run before polling, because it builds the configuration and the state
 * machine that every other method reads. The DoOnlyCount policy is the state that decides whether
 * configuration is sent again; several failure paths re-arm it. Non-enterprise installs use only
 * tags 0 to 9 and no threshold tags.
 */
namespace SecureOPCComponent
{
    #region Using Directives

    using System;
    using System.Text;
    using System.Threading;
    using Predator.CNCService.Plugins;
    using Predator.CNCService.Plugins.Secure;
    using Predator.CNCService.Plugins.State_Machines;
    using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;
    using Predator.CNCService.Plugins.Standard_Terminals;
    using Predator.Policies;

    #endregion

    public class SecureOPCTerminal : PollBasedTerminal
    {
        #region Constants and Fields

        /// <summary>
        /// Used when MachineIP has no ":port" part, or when the text after the colon does not parse
        /// as a uint.
        /// </summary>
        private static readonly uint m_DefaultOPCPort = 8195;

        /// <summary>
        /// Prefix of the key for tag i, for example "Tag 3". SendTagRequestConfiguration and
        /// ProcessTagRequests must build identical keys, or responses will not match the configured
        /// elements.
        /// </summary>
        private static string m_TagPartialKey = "Tag ";

        /// <summary>
        /// Prefix of the key for threshold tag i, for example "Threshold Tag 0". It is shared in
        /// the same way by the threshold send and read methods.
        /// </summary>
        private static string m_TagThresholdPartialKey = "Threshold Tag ";

        /// <summary>
        /// Null until ProtocolLoadSettings assigns it.
        /// </summary>
        private SecureOPCConfig m_Configuration;

        /// <summary>
        /// The default instance is replaced in ProtocolLoadSettings by one built from the loaded
        /// sections. Its StatusState drives isProtocolResponding, and its TagStates and
        /// ThresholdStates decide which entries are enabled.
        /// </summary>
        private TagDeviceStateMachine m_TagDeviceMachine = new TagDeviceStateMachine();

        /// <summary>
        /// Gates the configuration block passed to Apply in ProtocolPoll. Reset(1) is called on
        /// settings load, on a ProbeBadResult and on any non-current read quality, so a later poll
        /// sends the configuration again.
        /// </summary>
        private DoOnlyCount m_ConfigPolicy = new DoOnlyCount(1);

        #endregion


        #region Protocol Implementation

        /// <summary>
        /// Only the Unresponsive state counts as not responding; Connected and CommunicationIssue
        /// both return true.
        /// </summary>
        protected override bool isProtocolResponding()
        {
            if (this.m_TagDeviceMachine.StatusState.CurrentState == MachineState.Unresponsive)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// The sequence per poll is: connect, then configure if the policy allows, then probe with
        /// busy retries, then read tags and thresholds. Every exit, including the early returns,
        /// passes through the finally block that disconnects.
        /// </summary>
        protected override void ProtocolPoll()
        {
            string errorMessage;
            
            try
            {
                // Split the IP and Port from the device
                var deviceIp = this.CleanIP(this.m_Configuration.MachineIP);
                var devicePort = m_DefaultOPCPort;
                if (deviceIp.Contains(":"))
                {
                    var elements = deviceIp.Split(':');
                    var parsedPort = elements[1].Trim();
                    deviceIp = elements[0].Trim();
                    // TryParse leaves devicePort at 0 when it fails, so the default has to be
                    // restored explicitly. For example, "host:abc" ends up on port 8195.
                    if (!uint.TryParse(parsedPort, out devicePort))
                    {
                        devicePort = m_DefaultOPCPort;
                    }
                }

                // A failed connect marks the device Unresponsive and returns; the finally block
                // still calls Disconnect.
                if (!SecureWrap.Connect(deviceIp, devicePort))
                {
                    errorMessage = m_TagDeviceMachine.ChangeStateTo(MachineState.Unresponsive);
                    this.OnMessageReceived(errorMessage);
                    this.OnLogTrace("Unable to connect");
                    return;
                }

                // A fixed three-second pause after connecting; every poll blocks the polling
                // thread for at least this long.
                Thread.Sleep(TimeSpan.FromSeconds(3));
                m_ConfigPolicy.Apply(
                    () =>
                        {
                            OnLogTrace("Sending Configuration");
                            // Elements are queued first: the server name, then the tag elements,
                            // then the threshold elements. Configure then runs and fills
                            // configResult.
                            SecureWrap.AddProtocolElement("OPCS", this.m_Configuration.OPCServerName);
                            SendTagRequestConfiguration();
                            SendThresholdRequestConfiguration();

                            // The reply is read into a 32767-byte buffer, decoded as ASCII and cut
                            // at the first NUL before it is logged.
                            var configResult = new byte[short.MaxValue];
                            SecureWrap.Configure(configResult, short.MaxValue);
                            Thread.Sleep(TimeSpan.FromSeconds(5));
                            var configError = Encoding.ASCII.GetString(configResult);
                            configError = configError.Substring(0, configError.IndexOf('\0'));
                            OnLogTrace("Configuring result: {0}", configError);
                        });

                // The loop repeats only while the previous pass ended busy. retries counts passes,
                // so it is 1 on the first probe.
                var retries = 0;
                var busyWait = false;
                var responseOutput = "";
                string[] probeResult;
                do
                {
                    retries++;
                    probeResult = SecureWrap.Probe();
                    // A probe counts as OK only when the result is non-null and its first line
                    // contains ProbeOK.
                    var probeResultOk = probeResult != null && probeResult[0].Contains(ProbeStatus.ProbeOK);
                    if (!probeResultOk)
                    {
                        ResponseStatusEnum rsResult = SecureWrap.GetResponseStatus(out responseOutput, out string status, out string message);
                        OnLogTrace("Probe Failed - Status:'{0}' Message: '{1}'", status, message);
                        this.ReportGetResponseStatus(rsResult);
                        // If the probe failed since it has NOT been configured, we want to try to configure
                        if (rsResult == ResponseStatusEnum.ProbeBadResult)
                        {
                            errorMessage = m_TagDeviceMachine.ChangeStateTo(MachineState.Unresponsive);
                            this.OnMessageReceived(errorMessage);
                            // Re-arming the policy makes the next poll send the configuration
                            // before probing.
                            this.m_ConfigPolicy.Reset(1);
                            return;
                        }
                        if (status.Contains(ProbeStatus.Busy))
                        {
                            // Wait one minute before retrying
                            Thread.Sleep(new TimeSpan(0, 1, 0));
                            this.OnLogTrace("Probe was busy. waiting again.");
                            // Passes 1 and 2 fall through to another busy retry; only the third
                            // busy pass ends the poll.
                            switch (retries)
                            {
                                // In the event that we try to probe 3 times and each time probe is returned as busy, we have been waiting the past 3+ minutes which indicates that the machine is not responding near enough.
                                case 3:
                                    OnLogTrace(
                                        "Busy wait 3 strikes, this indicates the machine has sent busy for the last 3+ minutes. Reporting no response instead.");
                                    errorMessage = m_TagDeviceMachine.ChangeStateTo(MachineState.Unresponsive);
                                    this.OnMessageReceived(errorMessage);
                                    return;
                            }

                            busyWait = true;
                            continue;
                        }

                        if (status.Contains(ProbeStatus.ProbeFail))
                        {
                            this.OnLogTrace("Probe failed");
                        }

                        if (status.Contains(ProbeStatus.Fail))
                        {
                            this.OnLogTrace("Probe failed");
                        }

                        if (status.Contains(ProbeStatus.ConfigureFail))
                        {
                            this.OnLogTrace("Configuration failed");
                        }

                        // Any failure that is neither ProbeBadResult nor busy ends here as
                        // Unresponsive. The three status checks above only add trace lines, and
                        // one status can match more than one of them.
                        errorMessage = m_TagDeviceMachine.ChangeStateTo(MachineState.Unresponsive);
                        this.OnMessageReceived(errorMessage);
                        return;
                    }

                    busyWait = false;
                }
                while (busyWait);

                // Recovery to Connected happens only from Unresponsive; a CommunicationIssue state
                // is left unchanged by this step.
                if (m_TagDeviceMachine.StatusState.CurrentState == MachineState.Unresponsive)
                {
                    errorMessage = this.m_TagDeviceMachine.ChangeStateTo(MachineState.Connected);
                    this.OnMessageReceived(errorMessage);
                }

                foreach (string line in probeResult)
                {
                    this.OnLogTrace("Probe line: '{0}'", line);
                }

                if (!probeResult[0].Contains(ProbeStatus.ProbeOK))
                {
                    OnLogTrace("Probe failed. no probe ok. resetting");
                    errorMessage = m_TagDeviceMachine.ChangeStateTo(MachineState.Unresponsive);
                    this.OnMessageReceived(errorMessage);
                    this.m_ConfigPolicy.Reset(1);
                    return;
                }

                // Tags are read before threshold tags, and each read raises its own state-change
                // message.
                this.ProcessTagRequests();
                this.ProcessThresholdTagRequests();
            }
            catch (Exception exception)
            {
                // Any exception from the sequence becomes CommunicationIssue. The configuration
                // policy is not re-armed on this path.
                errorMessage = m_TagDeviceMachine.ChangeStateTo(MachineState.CommunicationIssue);
                this.OnMessageReceived(errorMessage);
                this.OnLogTrace("Error response: {0}\r\nStack Trace: {1}", exception.Message, exception.StackTrace);
                return;
            }
            finally
            {
                // A throw from Disconnect is swallowed and reported as CommunicationIssue, which
                // replaces whatever state the poll set earlier.
                try
                {
                    SecureWrap.Disconnect();
                }
                catch
                {
                    errorMessage = m_TagDeviceMachine.ChangeStateTo(MachineState.CommunicationIssue);
                    this.OnMessageReceived(errorMessage);
                }
            }
        }

        /// <summary>
        /// Builds the configuration from machineConfig, then sets the poll interval and rebuilds
        /// the state machine from the connection, tag and threshold sections. It re-arms
        /// configuration and logs enterprise-only entries. It returns true in every case.
        /// </summary>
        protected override bool ProtocolLoadSettings(DeviceConfig machineConfig)
        {
            this.m_Configuration = new SecureOPCConfig(ref machineConfig);

            this.PollTimeoutInMilliSeconds = this.m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();
            this.m_TagDeviceMachine = new TagDeviceStateMachine(
                ref this.m_Configuration.ConnectionStatusConfiguration,
                ref this.m_Configuration.TagConfiguration,
                ref this.m_Configuration.ThresholdTagConfiguration);
            this.m_ConfigPolicy.Reset(1);
            this.EnterpriseFeatureLogging();
            return true;
        }

        /// <summary>
        /// No device connection is made here; each ProtocolPoll opens and closes its own.
        /// </summary>
        protected override bool ProtocolConnect()
        {
            this.StartPolling();
            return true;
        }

        /// <summary>
        /// Stops the timer only; any open connection is closed by the finally block of the poll.
        /// </summary>
        protected override bool ProtocolDisconnect()
        {
            this.StopPolling();
            return true;
        }

        /// <summary>
        /// Only logs; it does not disable anything. Non-enterprise installs read at most tags 0 to
        /// 9, so any enabled entry with Index 10 or above is reported. Every enabled threshold tag
        /// is also reported, because thresholds are enterprise-only.
        /// </summary>
        private void EnterpriseFeatureLogging()
        {
            if (this.isEnterprise())
            {
                return;
            }

            foreach (TagEntryConfig config in this.m_Configuration.TagConfiguration.Entries)
            {
                if (config.Index >= 10 && config.Enabled)
                {
                    this.OnLogError("Enterprise feature enabled on non-enterprise install: Tag: '{0}' - {1}", config.Index, config.Tag);
                }
            }

            foreach (ThresholdTagEntryConfig config in this.m_Configuration.ThresholdTagConfiguration.Entries)
            {
                if (config.Enabled)
                {
                    this.OnLogError("Enterprise feature enabled on non-enterprise install: Threshold Tag: '{0}' - {1}", config.Index, config.Tag);
                }
            }
        }

        /// <summary>
        /// Each listed value produces its own log lines; values that are not listed log nothing.
        /// </summary>
        private void ReportGetResponseStatus(ResponseStatusEnum result)
        {
            if (result == ResponseStatusEnum.NoProcessObject)
            {
                this.OnLogError("No secure object, probe failed.");
                this.OnLogTrace("No secure object, probe failed.");
            }

            if (result == ResponseStatusEnum.MemoryError)
            {
                this.OnLogTrace("Memory error, one of the memory arguments was not large enough.");
            }

            if (result == ResponseStatusEnum.ErrorException)
            {
                this.OnLogError("An Exception occurred while trying to obtain the response");
                this.OnLogTrace("An Exception occurred while trying to obtain the response");
            }

            if (result == ResponseStatusEnum.NoStatus)
            {
                this.OnLogTrace("Null pointer on GetResponseStatus.");
            }

            if (result == ResponseStatusEnum.ProbeBadResult)
            {
                this.OnLogTrace("Probe failed, no Configuration.");
            }
        }

        /// <summary>
        /// Does nothing on non-enterprise installs. Index i is both the key suffix and the
        /// ThresholdStates index, so ThresholdStates needs at least as many entries as the
        /// configuration. Entries with an empty tag are skipped.
        /// </summary>
        private void SendThresholdRequestConfiguration()
        {
            if (!this.isEnterprise())
            {
                return;
            }

            for (int i = 0; i < this.m_Configuration.ThresholdTagConfiguration.Entries.Count; i++)
            {
                string lineId = this.m_Configuration.ThresholdTagConfiguration[(uint)i].Tag;
                if (string.IsNullOrEmpty(lineId))
                {
                    continue;
                }

                if (this.m_TagDeviceMachine.ThresholdStates[i].Enabled)
                {
                    SecureWrap.AddDataElement(m_TagThresholdPartialKey + i, lineId, "STRING");
                }
            }
        }

        /// <summary>
        /// On non-enterprise installs the loop returns at i = 10, so with 15 entries only indices 0
        /// to 9 are queued. A disabled entry or an empty tag is skipped but keeps its index in
        /// later keys.
        /// </summary>
        private void SendTagRequestConfiguration()
        {
            for (int i = 0; i < this.m_Configuration.TagConfiguration.Entries.Count; i++)
            {
                if (!this.isEnterprise() && i >= 10)
                {
                    return;
                }

                string lineId = this.m_Configuration.TagConfiguration[(uint)i].Tag;
                if (string.IsNullOrEmpty(lineId))
                {
                    continue;
                }

                if (this.m_TagDeviceMachine.TagStates[i].Enabled)
                {
                    SecureWrap.AddDataElement(m_TagPartialKey + i, lineId, "STRING");
                }
            }
        }

        private string CleanIP(string ipAddress)
        {
            return
                ipAddress.ToLower()
                    .Replace("http://", string.Empty)
                    .Replace("https://", string.Empty)
                    .Replace("ftp://", string.Empty);
        }

        /// <summary>
        /// Uses the same index limit and skip rules as SendTagRequestConfiguration, so it only asks
        /// for keys that were configured. A failed read is logged and that tag keeps its state. A
        /// non-current quality still passes the data on, but re-arms configuration for the next
        /// poll.
        /// </summary>
        private void ProcessTagRequests()
        {
            for (int i = 0; i < this.m_Configuration.TagConfiguration.Entries.Count; i++)
            {
                if (!this.isEnterprise() && i >= 10)
                {
                    return;
                }

                string lineId = this.m_Configuration.TagConfiguration[(uint)i].Tag;
                if (string.IsNullOrEmpty(lineId))
                {
                    continue;
                }

                if (this.m_TagDeviceMachine.TagStates[i].Enabled)
                {
                    bool result = SecureWrap.GetResponse(m_TagPartialKey + i, out string data, out string quality);
                    if (!result)
                    {
                        this.OnLogError(
                            "Read error: failure reading from '{0}' with tag: '{1}",
                            this.m_Configuration.OPCServerName,
                            lineId);
                        continue;
                    }

                    if (quality != ProbeQuality.Current)
                    {
                        this.m_ConfigPolicy.Reset(1);
                    }

                    string stateChange = this.m_TagDeviceMachine.ChangeTagStateTo(i, data);
                    this.OnMessageReceived(stateChange);
                }
            }
        }

        /// <summary>
        /// Enterprise installs only. A value that does not parse as a double with double.TryParse
        /// (current culture) is logged and skipped. A non-current quality re-arms configuration
        /// even when the value itself is then rejected.
        /// </summary>
        private void ProcessThresholdTagRequests()
        {
            if (!this.isEnterprise())
            {
                return;
            }

            for (int i = 0; i < this.m_Configuration.ThresholdTagConfiguration.Entries.Count; i++)
            {
                string lineId = this.m_Configuration.ThresholdTagConfiguration[(uint)i].Tag;
                if (string.IsNullOrEmpty(lineId))
                {
                    continue;
                }

                if (this.m_TagDeviceMachine.ThresholdStates[i].Enabled)
                {
                    bool result = SecureWrap.GetResponse(m_TagThresholdPartialKey + i, out string data, out string quality);
                    if (!result)
                    {
                        this.OnLogError(
                            "Read error: failure reading from '{0}' with tag: '{1}",
                            this.m_Configuration.OPCServerName,
                            lineId);
                        continue;
                    }

                    if (quality != ProbeQuality.Current)
                    {
                        this.m_ConfigPolicy.Reset(1);
                    }

                    if (!double.TryParse(data, out double valueInDouble))
                    {
                        string errorMessageToLog = string.Format("Error when attempting to process threshold value. Tag {0} has a value of '{1}' which is not a number.", lineId, data);
                        this.OnLogError(errorMessageToLog);
                        continue;
                    }

                    string stateChange = m_TagDeviceMachine.ChangeThresholdStateTo(i, valueInDouble);

                    this.OnMessageReceived(stateChange);
                }
            }
        }

        #endregion
    }
}
