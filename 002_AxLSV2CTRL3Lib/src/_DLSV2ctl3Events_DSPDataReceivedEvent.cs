/*
 * Holds a channel, a length and one 16-bit data value in public fields, set by the constructor
 * unchanged and without checks.
 */
namespace AxLSV2CTRL_3Lib {
    public class _DLSV2ctl3Events_DSPDataReceivedEvent {
        public System.Int16 channel;
        public int dataLen;
        public System.Int16 data;
        public _DLSV2ctl3Events_DSPDataReceivedEvent(System.Int16 channel, int dataLen, System.Int16 data) {
            this.channel = channel;
            this.dataLen = dataLen;
            this.data = data;
        }
    }
}
