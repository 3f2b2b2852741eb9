/*
 * Callback signature that takes a sender object and the event-string argument object.
 */
namespace AxLSV2CTRL_3Lib {
    public delegate void _DLSV2ctl3Events_EventReceivedEventHandler(object sender, _DLSV2ctl3Events_EventReceivedEvent e);
}
