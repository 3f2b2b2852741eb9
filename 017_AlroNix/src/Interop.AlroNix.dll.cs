/*
 * Forwards callbacks from COM event interfaces to .NET delegates. Each sealed sink class
 * implements one event interface. When a method of that interface is called, the class invokes the
 * matching public delegate field, or does nothing if that field is null. Each class also has an
 * int cookie field that starts at zero and is not read anywhere in these classes. Every
 * constructor is internal, so only code in this assembly can create a sink.
 */
namespace AlroNix
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security;

    /// <summary>
    /// ClassInterfaceType.None exposes only the implemented event interface to COM, with no
    /// generated class interface, and FHidden hides the type from type library browsers.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IJHTraceEvents_SinkHelper : _IJHTraceEvents
    {
        /// <summary>
        /// There is one delegate per interface method. A caller assigns it, and leaving it null
        /// makes the matching callback a no-op.
        /// </summary>
        public _IJHTraceEvents_OnTraceDataAvailableEventHandler m_OnTraceDataAvailableDelegate;
        public _IJHTraceEvents_OnTracingAbortedEventHandler m_OnTracingAbortedDelegate;
        public int m_dwCookie;

        public void OnTraceDataAvailable()
        {
            // The null check stops an unassigned handler from throwing NullReferenceException,
            // which interop would otherwise turn into a failed call seen by the COM caller.
            if (this.m_OnTraceDataAvailableDelegate != null)
            {
                this.m_OnTraceDataAvailableDelegate();
            }
        }

        public void OnTracingAborted()
        {
            if (this.m_OnTracingAbortedDelegate != null)
            {
                this.m_OnTracingAbortedDelegate();
            }
        }

        internal _IJHTraceEvents_SinkHelper()
        {
            // These assignments match the fields' default values, so a new sink starts with no
            // handlers and a zero cookie.
            this.m_dwCookie = 0;
            this.m_OnTraceDataAvailableDelegate = null;
            this.m_OnTracingAbortedDelegate = null;
        }
    }

    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _DJHMachineEvents2_SinkHelper : _DJHMachineEvents2
    {
        public _DJHMachineEvents2_OnStateChangedEventHandler m_OnStateChangedDelegate;
        public int m_dwCookie;

        /// <summary>
        /// The state value is passed to the delegate unchanged.
        /// </summary>
        public void OnStateChanged(DNC_EVT_STATE state)
        {
            if (this.m_OnStateChangedDelegate != null)
            {
                this.m_OnStateChangedDelegate(state);
            }
        }

        internal _DJHMachineEvents2_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnStateChangedDelegate = null;
        }
    }

    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IJHPlcEvents_SinkHelper : _IJHPlcEvents
    {
        public _IJHPlcEvents_OnPlcDataEventHandler m_OnPlcDataDelegate;
        public int m_dwCookie;

        /// <summary>
        /// keys and values are passed by ref, so a handler may replace either array and the new
        /// reference flows back to the caller.
        /// </summary>
        public void OnPlcData(string name, ref Array keys, ref Array values)
        {
            if (this.m_OnPlcDataDelegate != null)
            {
                this.m_OnPlcDataDelegate(name, ref keys, ref values);
            }
        }

        internal _IJHPlcEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnPlcDataDelegate = null;
        }
    }

    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _DJHTraceEvents_SinkHelper : _DJHTraceEvents
    {
        public _DJHTraceEvents_OnTraceDataAvailableEventHandler m_OnTraceDataAvailableDelegate;
        public _DJHTraceEvents_OnTracingAbortedEventHandler m_OnTracingAbortedDelegate;
        public int m_dwCookie;

        public void OnTraceDataAvailable()
        {
            if (this.m_OnTraceDataAvailableDelegate != null)
            {
                this.m_OnTraceDataAvailableDelegate();
            }
        }

        public void OnTracingAborted()
        {
            if (this.m_OnTracingAbortedDelegate != null)
            {
                this.m_OnTracingAbortedDelegate();
            }
        }

        internal _DJHTraceEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnTraceDataAvailableDelegate = null;
            this.m_OnTracingAbortedDelegate = null;
        }
    }

    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _IJHRemoteErrorEvents_SinkHelper : _IJHRemoteErrorEvents
    {
        public _IJHRemoteErrorEvents_OnRemoveRequestEventHandler m_OnRemoveRequestDelegate;
        public int m_dwCookie;

        /// <summary>
        /// The entry goes to the delegate as is; with no delegate set, the remove request is
        /// silently ignored.
        /// </summary>
        public void OnRemoveRequest(JHRemoteErrorEntry entry)
        {
            if (this.m_OnRemoveRequestDelegate != null)
            {
                this.m_OnRemoveRequestDelegate(entry);
            }
        }

        internal _IJHRemoteErrorEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnRemoveRequestDelegate = null;
        }
    }
}
