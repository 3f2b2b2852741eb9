/*
 * Poll-based terminal that fetches text from a configured location on each poll and turns regex
 * matches on its lines into messages. ProtocolLoadSettings must succeed before connecting. It
 * builds the TextFileConfig, the status machine with its configured start/end responses, the poll
 * interval, and one tag and one threshold state machine per regex entry, matched to the entries by
 * position. Each poll resolves the address, reads through FileRequester, and sets ACTIVE or
 * CONNECTION_ERROR. It then runs every line against each enabled entry and raises
 * OnMessageReceived with the state machines' output. Non-enterprise installs only process the
 * first ten tag entries and no thresholds.
 */
namespace TextFileComponent
{
    using System;
    using System.Collections.Generic;
    using System.Security.Permissions;
    using Predator.CNCService.Plugins.Standard_Configurations;
    using Predator.CNCService.Plugins.Standard_Terminals;
    using Predator.CNCService.Plugins.State_Machines;
    using System.Text.RegularExpressions;
    using Predator.Strings;
    using TextFileComponent.Configuration;
    using Predator.CNCService.Plugins;

    [FileIOPermission(SecurityAction.Demand)]
    public class TextFileTerminal : PollBasedTerminal
    {

        #region Private Variables

        /// <summary>
        /// Assigned by ProtocolLoadSettings. Polling and isProtocolResponding use it and m_Status,
        /// so settings are loaded before ProtocolConnect starts polling.
        /// </summary>
        private TextFileConfig m_Configuration;
        private StatusStateMachine m_Status;
        /// <summary>
        /// Holds one machine per regex tag entry, in entry order, including disabled entries.
        /// ProcessTags picks a machine by the entry's position, so this list and the entries stay
        /// aligned.
        /// </summary>
        private readonly List<TagStateMachine> m_TagStateMachines = new List<TagStateMachine>();
        /// <summary>
        /// Holds one machine per threshold entry, aligned by position in the same way for
        /// ProcessThresholds.
        /// </summary>
        private readonly List<SpindleFeedStyleStateMachine> m_ThresholdStateMachine = 
            new List<SpindleFeedStyleStateMachine>();

        /// <summary>
        /// Requester for file request
        /// </summary>
        private readonly FileRequester m_FileRequester = new FileRequester();

        #endregion

        #region Public Methods

        /// <summary>
        /// The new modifier only hides the base member and makes it public. Calls through a
        /// base-typed reference still bind to the base method.
        /// </summary>
        public new void OnLogError(string outputMessage, params object[] arg0)
        {
            base.OnLogError(outputMessage, arg0);
        }

        public new void OnMessageReceived(string message, params object[] arg0)
        {
            base.OnMessageReceived(message, arg0);
        }

        #endregion

        #region Overriden Methods

        /// <summary>
        /// Only NO_COMMUNICATIONS counts as not responding. CONNECTION_ERROR, which ProtocolPoll
        /// sets when a read throws, still reports true.
        /// </summary>
        protected override bool isProtocolResponding()
        {
            if (m_Status.CurrentState == MachineState.NO_COMMUNICATIONS)
            {
                return false;
            }
            return true;
        }

        protected override void ProtocolPoll()
        {
            string outputMessage = string.Empty;
            string fileText;

            // Ensure the address is resolvable to an absolute uri
            string addr = StringMethods.ReplaceAllDateTimeTemplates(m_Configuration.Address);
            try
            {
                addr = new Uri(addr).AbsoluteUri;
            }
            catch
            {
                addr = "http://" + addr;
            }

            // Assigned on every poll, so date templates in the address are re-evaluated each time.
            m_FileRequester.ResourceLocation = addr;

            try
            {
                fileText = m_FileRequester.GetLatestContent();

                // An empty read returns before the status changes and before ReadFromEndOnStart is
                // consumed, so the skip still waits for the first non-empty read.
                if (fileText == string.Empty)
                {
                    return;
                }

                outputMessage = m_Status.ChangeStateTo(MachineState.ACTIVE, null);
                OnMessageReceived(outputMessage);
            }
            catch
            {
                // Any exception from the requester counts as a connection error. All tag and
                // threshold machines are reset so their state does not carry past the failed read.
                outputMessage = m_Status.ChangeStateTo(MachineState.CONNECTION_ERROR, null);
                OnMessageReceived(outputMessage);
                foreach (TagStateMachine tag in m_TagStateMachines)
                {
                    tag.Reset();
                }

                foreach (SpindleFeedStyleStateMachine threshold in m_ThresholdStateMachine)
                {
                    threshold.Reset();
                }

                return;
            }
            
            try
            {
                // The first non-empty read after settings load is discarded, and the flag is
                // cleared through the config, so only later polls are processed.
                if (m_Configuration.ReadFromEndOnStart)
                {
                    m_Configuration.ReadFromEndOnStart = false;
                    return;
                }
                // Tags run before thresholds. An exception in ProcessTags is logged by message
                // only and skips the threshold pass for this poll.
                ProcessTags(fileText);
                ProcessThresholds(fileText);
            }
            catch (Exception ex)
            {
                OnLogError(ex.Message);
            }
        }

        protected override bool ProtocolConnect()
        {
            // Always reports success. Read failures only show up later as CONNECTION_ERROR during
            // polls.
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
            if (machineConfig == null)
            {
                return false;
            }

            // ValidateConfiguration only repeats the null check. Returning false leaves any
            // previously loaded configuration and state machines in place.
            if (!ValidateConfiguration(machineConfig))
            {
                return false;
            }

            // Each load rebuilds the config wrapper, the status machine and both state-machine
            // lists from the new DeviceConfig.
            m_Configuration = new TextFileConfig(machineConfig);

            // Messages
            m_Status = new StatusStateMachine();

            // Each status state gets its start and end responses only when that state's enable
            // flag is set. Otherwise both are empty strings.
            m_Status.StateStartResponses[MachineState.NO_COMMUNICATIONS] = m_Configuration.ConnectionStatus.EnableNoResponse
                                                                           ? m_Configuration
                                                                                 .ConnectionStatus
                                                                                 .StartNoResponse
                                                                           : string.Empty;
            m_Status.StateEndResponses[MachineState.NO_COMMUNICATIONS] = m_Configuration.ConnectionStatus.EnableNoResponse
                                                                         ? m_Configuration.ConnectionStatus
                                                                               .EndNoResponse
                                                                         : string.Empty;

            m_Status.StateStartResponses[MachineState.CONNECTION_ERROR] =
                m_Configuration.ConnectionStatus.EnableErrorResponse
                    ? m_Configuration.ConnectionStatus.StartErrorResponse
                    : string.Empty;
            m_Status.StateEndResponses[MachineState.CONNECTION_ERROR] =
                m_Configuration.ConnectionStatus.EnableErrorResponse
                    ? m_Configuration.ConnectionStatus.EndErrorResponse
                    : string.Empty;

            m_Status.StateStartResponses[MachineState.COMMS_STOPPED] =
                m_Configuration.ConnectionStatus.EnableUnavailable
                    ? m_Configuration.ConnectionStatus.StartUnavailable
                    : string.Empty;
            m_Status.StateEndResponses[MachineState.COMMS_STOPPED] =
                m_Configuration.ConnectionStatus.EnableUnavailable
                    ? m_Configuration.ConnectionStatus.EndUnavailable
                    : string.Empty;

            // Polling
            PollTimeoutInMilliSeconds = m_Configuration.PollTimers.GetPollPreferenceInMilliseconds();

            // Tags
            SetupStateMachines();

            // Threshold machines are built on every install, even though ProcessThresholds returns
            // early on non-enterprise ones.
            SetupThresholdStateMachines();

            // Only logs warnings and disables nothing. ProcessTags and ProcessThresholds apply the
            // actual limits.
            EnterpriseFeatureLogging();

            return true;
        }

        /// <summary>
        /// Returns at once on enterprise installs. Otherwise it logs one error for each enabled tag
        /// entry with Index 10 or more and for each enabled threshold entry, on every settings
        /// load.
        /// </summary>
        private void EnterpriseFeatureLogging()
        {
            if (isEnterprise())
            {
                return;
            }
            foreach (RegexEntryConfig tagConfig in m_Configuration.RegexConfiguration.Entries)
            {
                // Tag entries are checked here by their Index, from 10 (the 11th tag) upward.
                if(tagConfig.Index >=10 && tagConfig.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Tag: '{0}' - {1}", tagConfig.Index,
                               tagConfig.Regex);
                }
            }

            foreach (RegexThresholdEntryConfig tagConfig in m_Configuration.RegexThresholdConfiguration.Entries)
            {
                // Every enabled threshold entry is flagged, because thresholds are not processed
                // at all without enterprise.
                if (tagConfig.Enabled)
                {
                    OnLogError("Enterprise feature enabled on non-enterprise install: Threshold Tag: '{0}' - {1}", tagConfig.Index,
                               tagConfig.Regex);
                }
            }
        }
        #endregion

        #region Private methods

        /// <summary>
        /// A machine is added for every entry, including disabled ones, so positions in the list
        /// match positions in Entries.
        /// </summary>
        private void SetupStateMachines()
        {
            // Tags
            m_TagStateMachines.Clear();
            foreach (RegexEntryConfig tagConfig in m_Configuration.RegexConfiguration.Entries)
            {
                var tagStateMachine = new TagStateMachine("\\Value",
                                                          string.Empty,
                                                          string.Empty,
                                                          string.Empty,
                                                          ScaledValueSupportType.Enabled);

                // A whitespace-only regex disables the machine even when the entry is enabled.
                // ProcessTags filters on the entry's Enabled alone, so such an entry still reaches
                // this machine.
                tagStateMachine.Enabled = tagConfig.Enabled && tagConfig.Regex.Trim() != string.Empty;
                m_TagStateMachines.Add(tagStateMachine);
            }
        }

        private void SetupThresholdStateMachines()
        {
            m_ThresholdStateMachine.Clear();
            foreach (RegexThresholdEntryConfig thresholdConfigEntry in m_Configuration.RegexThresholdConfiguration.Entries)
            {
                var thresholdMachine = new SpindleFeedStyleStateMachine(thresholdConfigEntry.Output, 
                                                                        thresholdConfigEntry.ThresholdDeltaPercent, 
                                                                        int.MaxValue, 
                                                                        ScaledValueSupportType.Enabled);
                // This overrides the ScaledValueSupportType.Enabled given to the constructor, so
                // every threshold machine ends up with scaled values disabled.
                thresholdMachine.ScaledValueSupport = ScaledValueSupportType.Disabled;
                thresholdMachine.Enabled = thresholdConfigEntry.Enabled && thresholdConfigEntry.Regex.Trim() != string.Empty;
                m_ThresholdStateMachine.Add(thresholdMachine);
            }
        }

        /// <summary>
        /// Returns the first capture group parsed as a double with the current culture, or null.
        /// For example, the regex Temp=(\d+\.\d+) on the line Temp=21.5 gives 21.5.
        /// </summary>
        private double? GetRegexDoubleValue(string inputText, string regex)
        {
            double returnDouble;
            
            var regexMatch = Regex.Match(inputText, regex);
            // Groups.Count includes group 0, so it is at least 1 after a match. A regex with no
            // capture group gets an unsuccessful Groups[1] with empty text, which TryParse
            // rejects, returning null.
            if(!regexMatch.Success || regexMatch.Groups.Count < 1)
            {
                return null;
            }

            if(!double.TryParse(regexMatch.Groups[1].ToString(), out returnDouble))
            {
                return null;
            }

            return returnDouble;
        }

        private void ProcessThresholds(string textFile)
        {
            if(!isEnterprise())
            {
                return;
            }
            var lines = StringMethods.SplitOnNewline(textFile);

            foreach (var line in lines)
            {
                // The index counts every entry, disabled ones included, so it equals the entry's
                // position and selects the machine built for it.
                int index = -1;
                foreach (RegexThresholdEntryConfig regexConfigEntry in m_Configuration.RegexThresholdConfiguration.Entries)
                {
                    index++;
                    if (!regexConfigEntry.Enabled)
                    {
                        continue;
                    }

                    double? value = GetRegexDoubleValue(line, regexConfigEntry.Regex);

                    if (!value.HasValue)
                    {
                        continue;
                    }

                    // Only lines whose regex matches and parses reach the threshold machine. Each
                    // such line raises a message in line order.
                    OnMessageReceived(m_ThresholdStateMachine[index].ChangeStateTo(value.Value));
                }
            }
        }

        private void ProcessTags(string textFile)
        {
            var lines = StringMethods.SplitOnNewline(textFile);

            foreach (var line in lines)
            {
                int index = -1;
                foreach (RegexEntryConfig regexConfigEntry in m_Configuration.RegexConfiguration.Entries)
                {
                    index++;
                    // The non-enterprise limit goes by position in Entries, so only positions 0 to
                    // 9 are processed.
                    if (!isEnterprise() && index >= 10)
                    {
                        break;
                    }

                    if (!regexConfigEntry.Enabled)
                    {
                        continue;
                    }

                    // Unlike thresholds, there is no match check here. Every enabled entry passes
                    // each line's ProcessOutput result to its machine, whether or not the line
                    // matched.
                    var match = RegexTemplateMessage.ProcessOutput(line, regexConfigEntry.Regex, regexConfigEntry.Output);
                    OnMessageReceived(m_TagStateMachines[index].ChangeStateTo(match));
                }
            }
        }

        /// <summary>
        /// Only rejects null. Any non-null DeviceConfig is accepted, and missing keys fall back to
        /// the wrappers' defaults.
        /// </summary>
        private static bool ValidateConfiguration(DeviceConfig machineConfig)
        {
            if (machineConfig == null)
            {
                return false;
            }

            return true;
        }

        #endregion
    }
}
