using System.Collections.Generic;

namespace Predator.CNCService.Plugins.State_Machines
{
    /// <summary>An alarm a device reports with the Alarm state.</summary>
    public interface IAlarm
    {
        string Message { get; }
        string Type { get; }
        int Number { get; }
    }

    public class BasicAlarmInformation : IAlarm
    {
        public BasicAlarmInformation(string message, string type, int number)
        {
            Message = message;
            Type = type;
            Number = number;
        }

        public string Message { get; private set; }
        public string Type { get; private set; }
        public int Number { get; private set; }
    }

    /// <summary>
    /// The machine's state and the text to send when it changes: the end template of the state left, then the
    /// start template of the state entered. A state with no template (or an empty one) adds nothing; a change to
    /// the current state sends nothing (and makes PreviousState that state). In the start template "\Value" and "\Message" stand for the alarm's message, "\Type" for its type.
    /// </summary>
    public class StatusStateMachine
    {
        public StatusStateMachine()
        {
            StateStartResponses = new Dictionary<MachineState, string>();
            StateEndResponses = new Dictionary<MachineState, string>();
            CurrentState = MachineState.None;
            PreviousState = MachineState.None;
        }

        public Dictionary<MachineState, string> StateStartResponses { get; set; }
        public Dictionary<MachineState, string> StateEndResponses { get; set; }
        public MachineState CurrentState { get; private set; }
        public MachineState PreviousState { get; private set; }
        private IAlarm CurrentAlarm { get; set; }

        public string ChangeStateTo(MachineState state)
        {
            return ChangeStateTo(state, null);
        }

        public string ChangeStateTo(MachineState state, IAlarm alarm)
        {
            if (state == CurrentState)
            {
                PreviousState = CurrentState;
                return string.Empty;
            }
            string end = Template(StateEndResponses, CurrentState, CurrentAlarm);
            string start = Template(StateStartResponses, state, alarm);
            PreviousState = CurrentState;
            CurrentState = state;
            CurrentAlarm = alarm;
            return end + start;
        }

        /// <summary>Forgets the current state, so the next change sends only the new state's start text.</summary>
        public void Reset()
        {
            PreviousState = CurrentState;
            CurrentState = MachineState.None;
            CurrentAlarm = null;
        }

        private static string Template(Dictionary<MachineState, string> templates, MachineState state, IAlarm alarm)
        {
            string text;
            if (!templates.TryGetValue(state, out text) || string.IsNullOrEmpty(text))
            {
                return string.Empty;
            }
            return alarm == null ? text : text.Replace("\\Value", alarm.Message).Replace("\\Type", alarm.Type).Replace("\\Message", alarm.Message);
        }
    }
}
