/*
 * Keeps the connection state of a tag-read device, plus one machine per tag entry and one per
 * threshold entry, built once from three configs. The parameterless constructor leaves both lists
 * empty. The other constructor fills them in config entry order, so index i in ChangeTagStateTo
 * and ChangeThresholdStateTo addresses entry i.
 */
using System.Collections.Generic;
using System.Linq;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace Predator.CNCService.Plugins.State_Machines
{
    /// <summary>
    /// The state of a device read through tags (database queries, paths): its connection state with the
    /// ConnectionStatusConfig texts, one TagStateMachine per tag entry and one threshold machine per threshold
    /// entry, in entry order. Disconnected sends the no-response texts.
    /// </summary>
    public class TagDeviceStateMachine
    {
        public TagDeviceStateMachine()
        {
            StatusState = new StatusStateMachine();
            TagStates = new List<TagStateMachine>();
            ThresholdStates = new List<SpindleFeedStyleStateMachine>();
        }

        public TagDeviceStateMachine(ref ConnectionStatusConfig connectionConfig, ref TagConfig tagConfig, ref ThresholdTagConfig thresholdConfig)
            : this()
        {
            SetTemplates(MachineState.NoResponse, connectionConfig.EnableNoResponse, connectionConfig.StartNoResponse, connectionConfig.EndNoResponse);
            // Disconnected (value 5) is a state of its own that reuses the NoResponse texts. So
            // moving from NoResponse to Disconnected sends EndNoResponse followed by
            // StartNoResponse. Connected has no template, so leaving it adds nothing.
            SetTemplates(MachineState.Disconnected, connectionConfig.EnableNoResponse, connectionConfig.StartNoResponse, connectionConfig.EndNoResponse);
            SetTemplates(MachineState.ErrorResponse, connectionConfig.EnableErrorResponse, connectionConfig.StartErrorResponse, connectionConfig.EndErrorResponse);
            SetTemplates(MachineState.Unavailable, connectionConfig.EnableUnavailable, connectionConfig.StartUnavailable, connectionConfig.EndUnavailable);

            TagStates = tagConfig.Entries.Select(e => new TagStateMachine(e)).ToList();
            // Thresholds have no cap. A disabled entry's machine returns empty text for every
            // value.
            ThresholdStates = thresholdConfig.Entries
                .Select(e => new SpindleFeedStyleStateMachine(e.Output, e.ThresholdDelta, int.MaxValue, ScaledValueSupportType.None) { Enabled = e.Enabled })
                .ToList();
        }

        public StatusStateMachine StatusState { get; private set; }
        public List<TagStateMachine> TagStates { get; private set; }
        public List<SpindleFeedStyleStateMachine> ThresholdStates { get; private set; }

        public string ChangeStateTo(MachineState state)
        {
            return StatusState.ChangeStateTo(state);
        }

        public string ChangeTagStateTo(int index, string value)
        {
            // An index outside the entry list throws ArgumentOutOfRangeException from the List
            // indexer.
            return TagStates[index].ChangeStateTo(value);
        }

        public string ChangeThresholdStateTo(int index, double value)
        {
            return ThresholdStates[index].ChangeStateTo(value);
        }

        private void SetTemplates(MachineState state, bool enabled, string start, string end)
        {
            StatusState.StateStartResponses[state] = enabled ? start : string.Empty;
            StatusState.StateEndResponses[state] = enabled ? end : string.Empty;
        }
    }
}
