/*
 * Carries one alarm's message text, type and number as a plain settable record implementing
 * IAlarm.
 */
using Predator.CNCService.Plugins.State_Machines;

namespace MTConnectComponent
{
    public class AlarmMessage : IAlarm
    {
        public string Message { get; set; }
        public string Type { get; set; }
        public int Number { get; set; }
    }
}
