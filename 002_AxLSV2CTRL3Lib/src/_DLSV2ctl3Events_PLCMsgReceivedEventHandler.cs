/*
 * Callback signature that takes a sender object and a PLC message argument object.
 */
namespace AxLSV2CTRL_3Lib {
    public delegate void _DLSV2ctl3Events_PLCMsgReceivedEventHandler(object sender, _DLSV2ctl3Events_PLCMsgReceivedEvent e);
}
