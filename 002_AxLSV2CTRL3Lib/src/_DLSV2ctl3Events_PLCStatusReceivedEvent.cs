/*
 * Wraps one integer status in a public field, assigned by the constructor unchanged.
 */
namespace AxLSV2CTRL_3Lib {
    public class _DLSV2ctl3Events_PLCStatusReceivedEvent {
        public int status;
        public _DLSV2ctl3Events_PLCStatusReceivedEvent(int status) {
            this.status = status;
        }
    }
}
