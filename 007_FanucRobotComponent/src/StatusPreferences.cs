/*
 * On/off switches that ParseStatus consults before reporting each kind of state; a false switch
 * makes that check be skipped. All is one shared, settable static instance with every switch on,
 * so changing its properties affects every user of it.
 */
namespace FanucRobotComponent
{
    public class StatusPreferences
    {
        public static StatusPreferences All = new StatusPreferences()
        {
            EmergencyStop = true,
            Alarm = true,
            HandBroken = true,
            FenceBroken = true,
            FeedHold = true,
            Cycle = true,
            TeachPendant = true
        };

        public bool EmergencyStop { get; set; }

        public bool Alarm { get; set; }

        public bool HandBroken { get; set; }

        public bool FenceBroken { get; set; }

        public bool FeedHold { get; set; }

        public bool Cycle { get; set; }

        public bool TeachPendant { get; set; }
    }
}
