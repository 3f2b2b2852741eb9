/*
 * Callback signature that takes a sender object and the error-number argument object.
 */
namespace AxLSV2CTRL_3Lib {
    public delegate void _DLSV2ctl3Events_MsgErrorReceivedEventHandler(object sender, _DLSV2ctl3Events_MsgErrorReceivedEvent e);
}
