/*
 * Callback signature that takes a sender object and the channel, length and data argument object.
 */
namespace AxLSV2CTRL_3Lib {
    public delegate void _DLSV2ctl3Events_DSPDataReceivedEventHandler(object sender, _DLSV2ctl3Events_DSPDataReceivedEvent e);
}
