/*
 * Holds a channel and a message in public fields, stored by the constructor as given, null
 * included.
 */
namespace AxLSV2CTRL_3Lib {
    public class _DLSV2ctl3Events_DSPMsgReceivedEvent {
        public System.Int16 channel;
        public string message;
        public _DLSV2ctl3Events_DSPMsgReceivedEvent(System.Int16 channel, string message) {
            this.channel = channel;
            this.message = message;
        }
    }
}
