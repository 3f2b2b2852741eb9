/*
 * Callback signature that takes a sender object and the integer status argument object.
 */
namespace AxLSV2CTRL_3Lib {
    public delegate void _DLSV2ctl3Events_PLCStatusReceivedEventHandler(object sender, _DLSV2ctl3Events_PLCStatusReceivedEvent e);
}
