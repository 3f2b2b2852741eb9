/*
 * Holds a group, a command and a message in public fields, assigned unchanged by the constructor
 * and writable afterwards by any holder.
 */
namespace AxLSV2CTRL_3Lib {
    public class _DLSV2ctl3Events_NCMsgReceivedEvent {
        public System.Int16 group;
        public System.Int16 command;
        public string message;
        public _DLSV2ctl3Events_NCMsgReceivedEvent(System.Int16 group, System.Int16 command, string message) {
            this.group = group;
            this.command = command;
            this.message = message;
        }
    }
}
