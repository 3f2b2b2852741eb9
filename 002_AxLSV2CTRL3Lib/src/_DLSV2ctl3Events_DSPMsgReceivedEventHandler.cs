/*
 * Callback signature that takes a sender object and the channel and message argument object.
 */
namespace AxLSV2CTRL_3Lib {
    public delegate void _DLSV2ctl3Events_DSPMsgReceivedEventHandler(object sender, _DLSV2ctl3Events_DSPMsgReceivedEvent e);
}
