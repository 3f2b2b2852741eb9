/*
 * Wraps an LSV2 control object whose class is chosen at run time, passing its connection calls,
 * version strings and nine events through this object. CreateControl must run first: it builds the
 * control and a multicaster, then attaches the multicaster's handlers to every control event. The
 * internal RaiseOn methods fire this wrapper's matching public events, so subscribers attach here
 * and never to the control itself. Dispose only drops both references.
 */
using System;
using LSV2CTRL_3Lib;

namespace AxLSV2CTRL_3Lib {
    /// <summary>
    /// The LSV2 control's wrapper as a plain class (no ActiveX host here): CreateControl makes the control class named
    /// by LSV2CTL3_CLASS (default the control stand-in in stubs/LSV2Control) and attaches the event multicaster to it.
    /// </summary>
    public class AxLSV2ctl3 : IDisposable {
        /// <summary>
        /// Null until CreateControl and again after Dispose; every property and method below
        /// dereferences it, so calling them outside that window throws NullReferenceException.
        /// </summary>
        private LSV2ctl3 ocx;
        private AxLSV2ctl3EventMulticaster eventMulticaster;

        public event EventHandler ConnectionLost;
        public event _DLSV2ctl3Events_DSPDataReceivedEventHandler DSPDataReceived;
        public event _DLSV2ctl3Events_DSPMsgReceivedEventHandler DSPMsgReceived;
        public event _DLSV2ctl3Events_EventReceivedEventHandler EventReceived;
        public event _DLSV2ctl3Events_MsgErrorReceivedEventHandler MsgErrorReceived;
        public event _DLSV2ctl3Events_NCMsgReceivedEventHandler NCMsgReceived;
        public event _DLSV2ctl3Events_PLCMsgReceivedEventHandler PLCMsgReceived;
        public event _DLSV2ctl3Events_PLCStatusReceivedEventHandler PLCStatusReceived;
        public event _DLSV2ctl3Events_TransferCompletedEventHandler TransferCompleted;

        public void CreateControl() {
            // With LSV2CTL3_CLASS unset the assembly-qualified default is used; passing true makes
            // Type.GetType throw when the type cannot be loaded, and the cast throws when the
            // created object is not an LSV2ctl3.
            string className = Environment.GetEnvironmentVariable("LSV2CTL3_CLASS") ?? "LSV2Control.LSV2ctl3Control, LSV2Control";
            ocx = (LSV2ctl3)Activator.CreateInstance(Type.GetType(className, true));
            // The multicaster is built before the subscriptions below, because its handlers are
            // the delegates being attached.
            eventMulticaster = new AxLSV2ctl3EventMulticaster(this);
            ocx.ConnectionLost += eventMulticaster.ConnectionLost;
            ocx.DSPDataReceived += eventMulticaster.DSPDataReceived;
            ocx.DSPMsgReceived += eventMulticaster.DSPMsgReceived;
            ocx.EventReceived += eventMulticaster.EventReceived;
            ocx.MsgErrorReceived += eventMulticaster.MsgErrorReceived;
            ocx.NCMsgReceived += eventMulticaster.NCMsgReceived;
            ocx.PLCMsgReceived += eventMulticaster.PLCMsgReceived;
            ocx.PLCStatusReceived += eventMulticaster.PLCStatusReceived;
            ocx.TransferCompleted += eventMulticaster.TransferCompleted;
        }

        /// <summary>
        /// Nothing is detached from the control here; after this call, any member use fails the
        /// same way as before CreateControl.
        /// </summary>
        public void Dispose() {
            ocx = null;
            eventMulticaster = null;
        }

        public string IPAddress { get { return ocx.IPAddress; } set { ocx.IPAddress = value; } }
        public string VersionNC { get { return ocx.VersionNC; } }
        public string VersionOCX { get { return ocx.VersionOCX; } }
        public string VersionOPT { get { return ocx.VersionOPT; } }
        public string VersionPLC { get { return ocx.VersionPLC; } }
        public string VersionSIK { get { return ocx.VersionSIK; } }
        public string VersionTNC { get { return ocx.VersionTNC; } }

        /// <summary>
        /// The control's result is returned unchanged; this wrapper adds no retry or state of its
        /// own.
        /// </summary>
        public bool Connect() { return ocx.Connect(); }
        public bool DisConnect() { return ocx.DisConnect(); }
        public string ReceiveDNCInfo(short type, int infoPara) { return ocx.ReceiveDNCInfo(type, infoPara); }

        /// <summary>
        /// The sender is forwarded as given, and the null-conditional call makes an event with no
        /// subscribers a no-op.
        /// </summary>
        internal void RaiseOnConnectionLost(object sender, EventArgs e) { ConnectionLost?.Invoke(sender, e); }
        internal void RaiseOnDSPDataReceived(object sender, _DLSV2ctl3Events_DSPDataReceivedEvent e) { DSPDataReceived?.Invoke(sender, e); }
        internal void RaiseOnDSPMsgReceived(object sender, _DLSV2ctl3Events_DSPMsgReceivedEvent e) { DSPMsgReceived?.Invoke(sender, e); }
        internal void RaiseOnEventReceived(object sender, _DLSV2ctl3Events_EventReceivedEvent e) { EventReceived?.Invoke(sender, e); }
        internal void RaiseOnMsgErrorReceived(object sender, _DLSV2ctl3Events_MsgErrorReceivedEvent e) { MsgErrorReceived?.Invoke(sender, e); }
        internal void RaiseOnNCMsgReceived(object sender, _DLSV2ctl3Events_NCMsgReceivedEvent e) { NCMsgReceived?.Invoke(sender, e); }
        internal void RaiseOnPLCMsgReceived(object sender, _DLSV2ctl3Events_PLCMsgReceivedEvent e) { PLCMsgReceived?.Invoke(sender, e); }
        internal void RaiseOnPLCStatusReceived(object sender, _DLSV2ctl3Events_PLCStatusReceivedEvent e) { PLCStatusReceived?.Invoke(sender, e); }
        internal void RaiseOnTransferCompleted(object sender, _DLSV2ctl3Events_TransferCompletedEvent e) { TransferCompleted?.Invoke(sender, e); }
    }
}
