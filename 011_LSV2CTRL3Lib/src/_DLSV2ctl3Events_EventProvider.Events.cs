/*
 * Completes the event provider named by the control's ComEventInterface attribute. Each of the
 * nine events is implemented explicitly and forwards subscription to an add_ or remove_ method of
 * the same class. The finalizer runs Cleanup, which unadvises every remaining sink helper and
 * releases the connection point. Cleanup locks this instance while it reads and clears
 * m_ConnectionPoint and m_aEventSinkHelpers.
 */
namespace LSV2CTRL_3Lib
{
    /// <summary>
    /// The interface's events, each attached and detached by the add_/remove_ methods of the other half.
    /// </summary>
    internal sealed partial class _DLSV2ctl3Events_EventProvider
    {
        /// <summary>
        /// These explicit implementations make the events reachable only through
        /// _DLSV2ctl3Events_Event, and each accessor does nothing but delegate.
        /// </summary>
        event _DLSV2ctl3Events_ConnectionLostEventHandler _DLSV2ctl3Events_Event.ConnectionLost { add { add_ConnectionLost(value); } remove { remove_ConnectionLost(value); } }
        event _DLSV2ctl3Events_DSPDataReceivedEventHandler _DLSV2ctl3Events_Event.DSPDataReceived { add { add_DSPDataReceived(value); } remove { remove_DSPDataReceived(value); } }
        event _DLSV2ctl3Events_DSPMsgReceivedEventHandler _DLSV2ctl3Events_Event.DSPMsgReceived { add { add_DSPMsgReceived(value); } remove { remove_DSPMsgReceived(value); } }
        event _DLSV2ctl3Events_EventReceivedEventHandler _DLSV2ctl3Events_Event.EventReceived { add { add_EventReceived(value); } remove { remove_EventReceived(value); } }
        event _DLSV2ctl3Events_MsgErrorReceivedEventHandler _DLSV2ctl3Events_Event.MsgErrorReceived { add { add_MsgErrorReceived(value); } remove { remove_MsgErrorReceived(value); } }
        event _DLSV2ctl3Events_NCMsgReceivedEventHandler _DLSV2ctl3Events_Event.NCMsgReceived { add { add_NCMsgReceived(value); } remove { remove_NCMsgReceived(value); } }
        event _DLSV2ctl3Events_PLCMsgReceivedEventHandler _DLSV2ctl3Events_Event.PLCMsgReceived { add { add_PLCMsgReceived(value); } remove { remove_PLCMsgReceived(value); } }
        event _DLSV2ctl3Events_PLCStatusReceivedEventHandler _DLSV2ctl3Events_Event.PLCStatusReceived { add { add_PLCStatusReceived(value); } remove { remove_PLCStatusReceived(value); } }
        event _DLSV2ctl3Events_TransferCompletedEventHandler _DLSV2ctl3Events_Event.TransferCompleted { add { add_TransferCompleted(value); } remove { remove_TransferCompleted(value); } }

        /// <summary>
        /// Detaches every sink helper still attached and releases the connection point.
        /// </summary>
        ~_DLSV2ctl3Events_EventProvider()
        {
            Cleanup();
        }

        private void Cleanup()
        {
            lock (this)
            {
                // The connection point may never have been set or may have been cleared by an
                // earlier Cleanup; either way the method returns at once, so a second call is
                // harmless.
                if (m_ConnectionPoint == null)
                    return;
                // Each helper's m_dwCookie identifies its own advise connection, so Unadvise is
                // called once per helper before the point is released.
                foreach (_DLSV2ctl3Events_SinkHelper helper in m_aEventSinkHelpers)
                    m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                // Nulling both fields leaves exactly the state that the guard above tests for.
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
        }
    }
}
