/*
 * Callback signature that takes a sender object and the group, command and message argument
 * object.
 */
namespace AxLSV2CTRL_3Lib {
    public delegate void _DLSV2ctl3Events_NCMsgReceivedEventHandler(object sender, _DLSV2ctl3Events_NCMsgReceivedEvent e);
}
