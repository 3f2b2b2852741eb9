#pragma warning disable 1591

namespace AlroNix {
    
    
    /// <summary>
    /// _DJHDataAccessEvents_SinkHelper
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _DJHDataAccessEvents_SinkHelper : _DJHDataAccessEvents {
        
        /// <summary>
        /// m_OnDataDelegate
        /// </summary>
        public _DJHDataAccessEvents_OnDataEventHandler m_OnDataDelegate;
        
        /// <summary>
        /// m_OnData2Delegate
        /// </summary>
        public _DJHDataAccessEvents_OnData2EventHandler m_OnData2Delegate;
        
        /// <summary>
        /// m_dwCookie
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// OnData
        /// </summary>
        /// <param name="a">a</param>
        /// <param name="b">b</param>
        /// <param name="c">c</param>
        public void OnData(int a, System.DateTime b, object c) {
            // When no handler is assigned, the notification is simply dropped. A multicast
            // delegate here runs every attached handler in order with the same three arguments,
            // and an exception from one handler skips the rest and propagates to the caller of
            // OnData.
            if ((this.m_OnDataDelegate != null)) {
                this.m_OnDataDelegate(a, b, c);
            }
        }
        
        /// <summary>
        /// OnData2
        /// </summary>
        /// <param name="a">a</param>
        /// <param name="b">b</param>
        /// <param name="c">c</param>
        public void OnData2(int a, System.DateTime b, JHDataEntry2List c) {
            // This works independently of OnData: each event has its own field, so assigning only
            // one delegate leaves the other event silently ignored.
            if ((this.m_OnData2Delegate != null)) {
                this.m_OnData2Delegate(a, b, c);
            }
        }
        
        /// <summary>
        /// _DJHDataAccessEvents_SinkHelper
        /// </summary>
        internal _DJHDataAccessEvents_SinkHelper() {
            // Every field is public, so the holder of the sink assigns the handlers and the cookie
            // after construction. Until then every incoming event is a no-op.
            m_dwCookie = 0;
            m_OnDataDelegate = null;
            m_OnData2Delegate = null;
        }
    }
    
    /// <summary>
    /// _DJHAxesPositionStreamingEvents_SinkHelper
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _DJHAxesPositionStreamingEvents_SinkHelper : _DJHAxesPositionStreamingEvents {
        
        /// <summary>
        /// m_OnAxesPositionsAvailableDelegate
        /// </summary>
        public _DJHAxesPositionStreamingEvents_OnAxesPositionsAvailableEventHandler m_OnAxesPositionsAvailableDelegate;
        
        /// <summary>
        /// m_dwCookie
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// OnAxesPositionsAvailable
        /// </summary>
        public void OnAxesPositionsAvailable() {
            // The notification carries no arguments, so a handler learns only that the event
            // fired.
            if ((this.m_OnAxesPositionsAvailableDelegate != null)) {
                this.m_OnAxesPositionsAvailableDelegate();
            }
        }
        
        /// <summary>
        /// _DJHAxesPositionStreamingEvents_SinkHelper
        /// </summary>
        internal _DJHAxesPositionStreamingEvents_SinkHelper() {
            // Only one delegate exists for this interface, so the cookie and this field are the
            // sink's whole state.
            m_dwCookie = 0;
            m_OnAxesPositionsAvailableDelegate = null;
        }
    }
    
    /// <summary>
    /// _DJHAutomaticEvents_SinkHelper
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _DJHAutomaticEvents_SinkHelper : _DJHAutomaticEvents {
        
        /// <summary>
        /// m_OnProgramStatusChangedDelegate
        /// </summary>
        public _DJHAutomaticEvents_OnProgramStatusChangedEventHandler m_OnProgramStatusChangedDelegate;
        
        /// <summary>
        /// m_OnDncModeChangedDelegate
        /// </summary>
        public _DJHAutomaticEvents_OnDncModeChangedEventHandler m_OnDncModeChangedDelegate;
        
        /// <summary>
        /// m_OnExecutionMessageDelegate
        /// </summary>
        public _DJHAutomaticEvents_OnExecutionMessageEventHandler m_OnExecutionMessageDelegate;
        
        /// <summary>
        /// m_OnProgramChangedDelegate
        /// </summary>
        public _DJHAutomaticEvents_OnProgramChangedEventHandler m_OnProgramChangedDelegate;
        
        /// <summary>
        /// m_OnToolChangedDelegate
        /// </summary>
        public _DJHAutomaticEvents_OnToolChangedEventHandler m_OnToolChangedDelegate;
        
        /// <summary>
        /// m_OnExecutionModeChangedDelegate
        /// </summary>
        public _DJHAutomaticEvents_OnExecutionModeChangedEventHandler m_OnExecutionModeChangedDelegate;
        
        /// <summary>
        /// m_dwCookie
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// OnProgramStatusChanged
        /// </summary>
        /// <param name="a">a</param>
        public void OnProgramStatusChanged(DNC_EVT_PROGRAM a) {

            // All six handlers below follow this pattern: a null check on the field, then a direct
            // call with the arguments passed through in the same order and with no conversion.
            if ((this.m_OnProgramStatusChangedDelegate != null)) {
                this.m_OnProgramStatusChangedDelegate(a);
            }
        }
        
        /// <summary>
        /// OnDncModeChanged
        /// </summary>
        /// <param name="a">a</param>
        public void OnDncModeChanged(DNC_MODE a) {
            // The mode value is handed on as received; it is not checked against the named members
            // of its enum type.
            if ((this.m_OnDncModeChangedDelegate != null)) {
                this.m_OnDncModeChangedDelegate(a);
            }
        }
        
        /// <summary>
        /// OnExecutionMessage
        /// </summary>
        /// <param name="a">a</param>
        /// <param name="b">b</param>
        /// <param name="c">c</param>
        public void OnExecutionMessage(int a, object b, string c) {
            // The object argument is forwarded without a cast or inspection, so the handler alone
            // decides how to interpret it.
            if ((this.m_OnExecutionMessageDelegate != null)) {
                this.m_OnExecutionMessageDelegate(a, b, c);
            }
        }
        
        /// <summary>
        /// OnProgramChanged
        /// </summary>
        /// <param name="a">a</param>
        /// <param name="b">b</param>
        /// <param name="c">c</param>
        public void OnProgramChanged(int a, System.DateTime b, string c) {
            // With no handler set, the program change is discarded and nothing is recorded in the
            // sink.
            if ((this.m_OnProgramChangedDelegate != null)) {
                this.m_OnProgramChangedDelegate(a, b, c);
            }
        }
        
        /// <summary>
        /// OnToolChanged
        /// </summary>
        /// <param name="a">a</param>
        /// <param name="b">b</param>
        /// <param name="c">c</param>
        /// <param name="d">d</param>
        public void OnToolChanged(int a, IJHToolId b, IJHToolId c, System.DateTime d) {
            // Both tool id references pass straight through, and so does a null one, because the
            // sink never dereferences them.
            if ((this.m_OnToolChangedDelegate != null)) {
                this.m_OnToolChangedDelegate(a, b, c, d);
            }
        }
        
        /// <summary>
        /// OnExecutionModeChanged
        /// </summary>
        /// <param name="a">a</param>
        /// <param name="b">b</param>
        public void OnExecutionModeChanged(int a, DNC_EXEC_MODE b) {
            // This is the last event of the interface, and like the others it gives the caller no
            // result.
            if ((this.m_OnExecutionModeChangedDelegate != null)) {
                this.m_OnExecutionModeChangedDelegate(a, b);
            }
        }
        
        /// <summary>
        /// _DJHAutomaticEvents_SinkHelper
        /// </summary>
        internal _DJHAutomaticEvents_SinkHelper() {
            // Six delegate fields and one cookie are reset here, matching the six event methods
            // above; a new event added to the interface needs its own field, forwarding method and
            // line here.
            m_dwCookie = 0;
            m_OnProgramStatusChangedDelegate = null;
            m_OnDncModeChangedDelegate = null;
            m_OnExecutionMessageDelegate = null;
            m_OnProgramChangedDelegate = null;
            m_OnToolChangedDelegate = null;
            m_OnExecutionModeChangedDelegate = null;
        }
    }
}
