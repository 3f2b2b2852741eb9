/*
 * Connects .NET delegates to a COM server's event interface through a connection point. Each add_
 * call subscribes one handler: it creates a sink helper, advises that helper on the connection
 * point and keeps the returned cookie. The connection point is fetched lazily from the container
 * given to the constructor, the first time a handler is added while none is held. Each remove_
 * call unadvises the first helper holding an equal delegate for that event, and releases the
 * connection point once the last helper is gone. Every add and remove locks on the instance,
 * because all of them share the helper list and the connection point.
 */
using System;

namespace LSV2CTRL_3Lib
{

    internal sealed partial class _DLSV2ctl3Events_EventProvider :
        _DLSV2ctl3Events_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor and only read by Init, which asks it for the connection
        /// point each time the provider has to reconnect.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Holds one sink helper per subscription, for every event kind together. Each helper gets
        /// one delegate field set, plus the cookie from its Advise call. The list is null before
        /// the first Init and again after the last helper is removed, and the remove_ methods test
        /// for that null.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        // the connection point associated with the COM server's "exposed event interface" in IID format
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Finds the connection point for the event interface identified by CPGuid and starts an
        /// empty helper list. Callers run it only when m_ConnectionPoint is null, so after the last
        /// handler is removed the next add reconnects through it. A failing HRESULT from
        /// FindConnectionPoint surfaces as an exception, and then neither field is assigned.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // The IID of the event interface being requested. The Guid(byte[]) constructor accepts
            // only an array of exactly 16 bytes.
            Guid CPGuid = new Guid(new byte[] { 0x8f, 0x98, 0x32, 0x3c, 0x9a, 0x16, 0xdd, 0x4f, 0x91, 0x9d, 0x6c, 0xe2, 0xac, 0x43, 0x5, 0xcf });

            // FindConnectionPoint takes the IID by reference and returns the connection point
            // through an out parameter, so a local receives it first.
            m_ConnectionPointContainer.FindConnectionPoint(ref CPGuid, out tmpConnectionPoint);
            m_ConnectionPoint = tmpConnectionPoint;
            // Any earlier list was already nulled by a remove_ method, so starting fresh here
            // leaves no stale helpers behind.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each call advises a new helper, even for a delegate that is already subscribed. Adding
        /// the same delegate twice therefore creates two subscriptions with two cookies, and each
        /// one needs its own remove call.
        /// </summary>
        public void add_ConnectionLost(_DLSV2ctl3Events_ConnectionLostEventHandler eh)
        {
            lock (this)
            {
                int cookie;
                _DLSV2ctl3Events_SinkHelper helper;
                // The connection point is null on the first subscription and after the last one is
                // removed. Either way it has to be fetched again before Advise can be called.
                if (m_ConnectionPoint == null)
                    this.Init();
                helper = new _DLSV2ctl3Events_SinkHelper();
                cookie = 0;
                // Advise runs before the helper is added to the list. If it throws, no helper or
                // cookie is recorded for this handler.
                m_ConnectionPoint.Advise(helper, out cookie);
                // The cookie is the only key Unadvise accepts, so it must be stored on the helper
                // that the remove_ method will later find by delegate.
                helper.m_dwCookie = cookie;
                helper.m_ConnectionLostDelegate = eh;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Unsubscribes at most one subscription: the first helper, in insertion order, whose
        /// ConnectionLost delegate equals eh. If the list is null or nothing matches, the call does
        /// nothing.
        /// </summary>
        public void remove_ConnectionLost(_DLSV2ctl3Events_ConnectionLostEventHandler eh)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int i, cnt;
                    _DLSV2ctl3Events_SinkHelper helper;
                    // cnt is the count before any removal. The loop breaks straight after
                    // RemoveAt, so the shifted indexes are never read with the stale bound. For
                    // example, with three helpers and a match at index 1, the helper at index 2
                    // moves to index 1 and the loop stops.
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; i < cnt; i++)
                    {
                        helper = (_DLSV2ctl3Events_SinkHelper)m_aEventSinkHelpers[i];
                        // Helpers for other events share this list and leave this field null, so
                        // the null check skips them. Delegate equality compares target and method,
                        // so a new delegate built from the same method and object still matches.
                        if (helper.m_ConnectionLostDelegate != null && helper.m_ConnectionLostDelegate.Equals(eh))
                        {
                            // The helper is taken out of the list before Unadvise. If Unadvise
                            // throws, the list no longer refers to that subscription.
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // cnt <= 1 means the helper just removed was the last one: a count of
                            // 1 leaves an empty list. Releasing the connection point and nulling
                            // both fields returns the provider to its state before Init, so the
                            // next add reconnects.
                            if (cnt <= 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Follows the same subscription steps as add_ConnectionLost, but the new helper carries
        /// only the DSPDataReceived delegate.
        /// </summary>
        public void add_DSPDataReceived(_DLSV2ctl3Events_DSPDataReceivedEventHandler eh)
        {
            lock (this)
            {
                int cookie;
                _DLSV2ctl3Events_SinkHelper helper;
                if (m_ConnectionPoint == null)
                    this.Init();
                helper = new _DLSV2ctl3Events_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DSPDataReceivedDelegate = eh;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Matches only helpers whose DSPDataReceived delegate equals eh. Releasing on the last
        /// removal affects handlers of every event kind, since they all share one connection point.
        /// </summary>
        public void remove_DSPDataReceived(_DLSV2ctl3Events_DSPDataReceivedEventHandler eh)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int i, cnt;
                    _DLSV2ctl3Events_SinkHelper helper;
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; i < cnt; i++)
                    {
                        helper = (_DLSV2ctl3Events_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_DSPDataReceivedDelegate != null && helper.m_DSPDataReceivedDelegate.Equals(eh))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt <= 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds a DSPMsgReceived subscription. Each call costs one Advise round trip to the COM
        /// server.
        /// </summary>
        public void add_DSPMsgReceived(_DLSV2ctl3Events_DSPMsgReceivedEventHandler eh)
        {
            lock (this)
            {
                int cookie;
                _DLSV2ctl3Events_SinkHelper helper;
                if (m_ConnectionPoint == null)
                    this.Init();
                helper = new _DLSV2ctl3Events_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DSPMsgReceivedDelegate = eh;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Removes the first DSPMsgReceived helper that matches. A helper added for a different
        /// event never matches here, even if it wraps the same method, because only this field is
        /// compared.
        /// </summary>
        public void remove_DSPMsgReceived(_DLSV2ctl3Events_DSPMsgReceivedEventHandler eh)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int i, cnt;
                    _DLSV2ctl3Events_SinkHelper helper;
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; i < cnt; i++)
                    {
                        helper = (_DLSV2ctl3Events_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_DSPMsgReceivedDelegate != null && helper.m_DSPMsgReceivedDelegate.Equals(eh))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt <= 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds an EventReceived subscription. Init runs under the same lock, so two threads adding
        /// at once cannot both fetch the connection point.
        /// </summary>
        public void add_EventReceived(_DLSV2ctl3Events_EventReceivedEventHandler eh)
        {
            lock (this)
            {
                int cookie;
                _DLSV2ctl3Events_SinkHelper helper;
                if (m_ConnectionPoint == null)
                    this.Init();
                helper = new _DLSV2ctl3Events_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_EventReceivedDelegate = eh;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Removes one EventReceived subscription. After the last helper is released,
        /// m_aEventSinkHelpers is null, and any further remove call returns at the null check.
        /// </summary>
        public void remove_EventReceived(_DLSV2ctl3Events_EventReceivedEventHandler eh)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int i, cnt;
                    _DLSV2ctl3Events_SinkHelper helper;
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; i < cnt; i++)
                    {
                        helper = (_DLSV2ctl3Events_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_EventReceivedDelegate != null && helper.m_EventReceivedDelegate.Equals(eh))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt <= 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds a MsgErrorReceived subscription. The helper's cookie comes from this Advise call
        /// and from no other.
        /// </summary>
        public void add_MsgErrorReceived(_DLSV2ctl3Events_MsgErrorReceivedEventHandler eh)
        {
            lock (this)
            {
                int cookie;
                _DLSV2ctl3Events_SinkHelper helper;
                if (m_ConnectionPoint == null)
                    this.Init();
                helper = new _DLSV2ctl3Events_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_MsgErrorReceivedDelegate = eh;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Removes the first MsgErrorReceived helper whose delegate equals eh, then unadvises it
        /// using the cookie stored at add time.
        /// </summary>
        public void remove_MsgErrorReceived(_DLSV2ctl3Events_MsgErrorReceivedEventHandler eh)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int i, cnt;
                    _DLSV2ctl3Events_SinkHelper helper;
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; i < cnt; i++)
                    {
                        helper = (_DLSV2ctl3Events_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_MsgErrorReceivedDelegate != null && helper.m_MsgErrorReceivedDelegate.Equals(eh))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt <= 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds an NCMsgReceived subscription, with one new helper and cookie per call.
        /// </summary>
        public void add_NCMsgReceived(_DLSV2ctl3Events_NCMsgReceivedEventHandler eh)
        {
            lock (this)
            {
                int cookie;
                _DLSV2ctl3Events_SinkHelper helper;
                if (m_ConnectionPoint == null)
                    this.Init();
                helper = new _DLSV2ctl3Events_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_NCMsgReceivedDelegate = eh;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Removes the first NCMsgReceived helper that matches. With two equal subscriptions, two
        /// calls are needed to clear both.
        /// </summary>
        public void remove_NCMsgReceived(_DLSV2ctl3Events_NCMsgReceivedEventHandler eh)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int i, cnt;
                    _DLSV2ctl3Events_SinkHelper helper;
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; i < cnt; i++)
                    {
                        helper = (_DLSV2ctl3Events_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_NCMsgReceivedDelegate != null && helper.m_NCMsgReceivedDelegate.Equals(eh))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt <= 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds a PLCMsgReceived subscription, fetching the connection point first if none is held.
        /// </summary>
        public void add_PLCMsgReceived(_DLSV2ctl3Events_PLCMsgReceivedEventHandler eh)
        {
            lock (this)
            {
                int cookie;
                _DLSV2ctl3Events_SinkHelper helper;
                if (m_ConnectionPoint == null)
                    this.Init();
                helper = new _DLSV2ctl3Events_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_PLCMsgReceivedDelegate = eh;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Removes the first PLCMsgReceived helper that matches. The count test applies to the
        /// whole shared list, not to this event alone.
        /// </summary>
        public void remove_PLCMsgReceived(_DLSV2ctl3Events_PLCMsgReceivedEventHandler eh)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int i, cnt;
                    _DLSV2ctl3Events_SinkHelper helper;
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; i < cnt; i++)
                    {
                        helper = (_DLSV2ctl3Events_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_PLCMsgReceivedDelegate != null && helper.m_PLCMsgReceivedDelegate.Equals(eh))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt <= 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds a PLCStatusReceived subscription, following the same add steps as the other events.
        /// </summary>
        public void add_PLCStatusReceived(_DLSV2ctl3Events_PLCStatusReceivedEventHandler eh)
        {
            lock (this)
            {
                int cookie;
                _DLSV2ctl3Events_SinkHelper helper;
                if (m_ConnectionPoint == null)
                    this.Init();
                helper = new _DLSV2ctl3Events_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_PLCStatusReceivedDelegate = eh;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Removes the first PLCStatusReceived helper whose delegate equals eh. An unmatched eh
        /// leaves the list and the connection point unchanged.
        /// </summary>
        public void remove_PLCStatusReceived(_DLSV2ctl3Events_PLCStatusReceivedEventHandler eh)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int i, cnt;
                    _DLSV2ctl3Events_SinkHelper helper;
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; i < cnt; i++)
                    {
                        helper = (_DLSV2ctl3Events_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_PLCStatusReceivedDelegate != null && helper.m_PLCStatusReceivedDelegate.Equals(eh))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt <= 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds a TransferCompleted subscription. It is stored on a fresh helper together with its
        /// Advise cookie.
        /// </summary>
        public void add_TransferCompleted(_DLSV2ctl3Events_TransferCompletedEventHandler eh)
        {
            lock (this)
            {
                int cookie;
                _DLSV2ctl3Events_SinkHelper helper;
                if (m_ConnectionPoint == null)
                    this.Init();
                helper = new _DLSV2ctl3Events_SinkHelper();
                cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_TransferCompletedDelegate = eh;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Removes the first TransferCompleted helper that matches. If it was the only helper left,
        /// the connection point is released as well.
        /// </summary>
        public void remove_TransferCompleted(_DLSV2ctl3Events_TransferCompletedEventHandler eh)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int i, cnt;
                    _DLSV2ctl3Events_SinkHelper helper;
                    cnt = m_aEventSinkHelpers.Count;
                    for (i = 0; i < cnt; i++)
                    {
                        helper = (_DLSV2ctl3Events_SinkHelper)m_aEventSinkHelpers[i];
                        if (helper.m_TransferCompletedDelegate != null && helper.m_TransferCompletedDelegate.Equals(eh))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (cnt <= 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Only stores the container and makes no COM call, so connecting waits until the first
        /// add. The explicit cast throws InvalidCastException when container does not implement
        /// IConnectionPointContainer.
        /// </summary>
        public _DLSV2ctl3Events_EventProvider(Object container)
        {
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }

        /// <summary>
        /// Runs the finalizer's cleanup directly, then suppresses the finalizer so the runtime does not run that
        /// cleanup a second time.
        /// </summary>
        public void Dispose()
        {
            Cleanup();
            // SuppressFinalize is reached only if Cleanup returns normally. If Cleanup throws, the
            // finalizer stays registered.
            System.GC.SuppressFinalize(this);
        }

    }

}
