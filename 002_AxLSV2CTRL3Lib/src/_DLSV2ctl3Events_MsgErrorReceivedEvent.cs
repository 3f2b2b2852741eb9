/*
 * Wraps one integer error number in a public field, assigned by the constructor unchanged.
 */
namespace AxLSV2CTRL_3Lib {
    public class _DLSV2ctl3Events_MsgErrorReceivedEvent {
        public int errorNumber;
        public _DLSV2ctl3Events_MsgErrorReceivedEvent(int errorNumber) {
            this.errorNumber = errorNumber;
        }
    }
}
