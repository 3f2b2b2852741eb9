/*
 * Wraps one event string in a public field, stored as given, possibly null.
 */
namespace AxLSV2CTRL_3Lib {
    public class _DLSV2ctl3Events_EventReceivedEvent {
        public string eventString;
        public _DLSV2ctl3Events_EventReceivedEvent(string eventString) {
            this.eventString = eventString;
        }
    }
}
