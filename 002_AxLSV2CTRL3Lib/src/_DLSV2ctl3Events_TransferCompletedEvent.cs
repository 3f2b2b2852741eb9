/*
 * Wraps one integer transfer result in a public field, assigned by the constructor unchanged.
 */
namespace AxLSV2CTRL_3Lib {
    public class _DLSV2ctl3Events_TransferCompletedEvent {
        public int transferResult;
        public _DLSV2ctl3Events_TransferCompletedEvent(int transferResult) {
            this.transferResult = transferResult;
        }
    }
}
