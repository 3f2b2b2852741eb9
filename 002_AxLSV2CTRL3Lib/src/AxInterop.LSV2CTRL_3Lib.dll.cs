/*
 * Relays callbacks from the LSV2CTRL_3Lib event interface to an AxLSV2ctl3 object. Each callback
 * packs its arguments into a small event-data object and passes it, with the parent as sender, to
 * the matching Raise method on the parent. The multicaster keeps no state besides the parent given
 * at construction.
 */
namespace AxLSV2CTRL_3Lib {
    
    /// <summary>
    /// Carries the text of a PLC message from the PLCMsgReceived callback to the parent's handlers.
    /// </summary>
    public class _DLSV2ctl3Events_PLCMsgReceivedEvent
    {
        public string message;
        public _DLSV2ctl3Events_PLCMsgReceivedEvent(string message)
        {
            this.message = message;
        }
    }

    /// <summary>
    /// ClassInterfaceType.None generates no class interface for COM, so callers reach this object
    /// only through the event interface it implements.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxLSV2ctl3EventMulticaster : LSV2CTRL_3Lib._DLSV2ctl3Events
    {

        /// <summary>
        /// Every callback dereferences this reference, so a null parent makes each callback throw
        /// NullReferenceException.
        /// </summary>
        private AxLSV2ctl3 parent;

        public AxLSV2ctl3EventMulticaster(AxLSV2ctl3 parent)
        {
            this.parent = parent;
        }

        public virtual void ConnectionLost()
        {
            // ConnectionLost carries no arguments, so plain EventArgs is enough.
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnConnectionLost(parent, e);
        }

        public virtual void DSPDataReceived(short channel, int dataLen, ref short data)
        {
            _DLSV2ctl3Events_DSPDataReceivedEvent e = new _DLSV2ctl3Events_DSPDataReceivedEvent(channel, dataLen, data);
            this.parent.RaiseOnDSPDataReceived(parent, e);
            // Copies the data back from the event object into the ref argument, so a value a
            // handler sets reaches the caller; without this line such changes would be lost.
            data = e.data;
        }

        public virtual void DSPMsgReceived(short channel, string message)
        {
            _DLSV2ctl3Events_DSPMsgReceivedEvent e = new _DLSV2ctl3Events_DSPMsgReceivedEvent(channel, message);
            this.parent.RaiseOnDSPMsgReceived(parent, e);
        }

        public virtual void EventReceived(string eventString)
        {
            _DLSV2ctl3Events_EventReceivedEvent e = new _DLSV2ctl3Events_EventReceivedEvent(eventString);
            this.parent.RaiseOnEventReceived(parent, e);
        }

        public virtual void MsgErrorReceived(int errorNumber)
        {
            _DLSV2ctl3Events_MsgErrorReceivedEvent e = new _DLSV2ctl3Events_MsgErrorReceivedEvent(errorNumber);
            this.parent.RaiseOnMsgErrorReceived(parent, e);
        }

        public virtual void NCMsgReceived(short group, short command, string message)
        {
            _DLSV2ctl3Events_NCMsgReceivedEvent e = new _DLSV2ctl3Events_NCMsgReceivedEvent(group, command, message);
            this.parent.RaiseOnNCMsgReceived(parent, e);
        }

        public virtual void PLCMsgReceived(string message)
        {
            _DLSV2ctl3Events_PLCMsgReceivedEvent e = new _DLSV2ctl3Events_PLCMsgReceivedEvent(message);
            this.parent.RaiseOnPLCMsgReceived(parent, e);
        }

        public virtual void PLCStatusReceived(int status)
        {
            _DLSV2ctl3Events_PLCStatusReceivedEvent e = new _DLSV2ctl3Events_PLCStatusReceivedEvent(status);
            this.parent.RaiseOnPLCStatusReceived(parent, e);
        }

        public virtual void TransferCompleted(int transferResult)
        {
            // The transfer result is passed on unchanged; no result code is checked here.
            _DLSV2ctl3Events_TransferCompletedEvent e = new _DLSV2ctl3Events_TransferCompletedEvent(transferResult);
            this.parent.RaiseOnTransferCompleted(parent, e);
        }
    }
}
