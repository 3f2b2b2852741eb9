/*
 * Callback signature that takes a sender object and the transfer-result argument object.
 */
namespace AxLSV2CTRL_3Lib {
    public delegate void _DLSV2ctl3Events_TransferCompletedEventHandler(object sender, _DLSV2ctl3Events_TransferCompletedEvent e);
}
