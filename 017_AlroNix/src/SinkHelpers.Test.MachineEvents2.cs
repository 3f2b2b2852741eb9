/*
 * Receives COM events and hands each one to a .NET delegate. Three sealed sink classes each
 * implement one event interface, and each event method forwards its arguments unchanged to the
 * matching public delegate field, if one has been set. ClassInterfaceType.None stops COM from
 * getting a generated class interface, so only the implemented event interface is exposed. FHidden
 * hides these types from type library browsers. Each class also carries a public integer cookie
 * that starts at zero and is not read again inside these classes.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;
    
    
    /// <summary>
    ///Die EventInterface JHTest eines COM-Objekts.
    ///</summary>
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _IJHTestEvents_SinkHelper : _IJHTestEvents {
        
        /// <summary>
        /// A plain field rather than an event, so assigning it replaces any earlier handler, while
        /// += combines handlers into one multicast delegate.
        /// </summary>
        public _IJHTestEvents_OnRequestUnlockKeyboardEventHandler m_OnRequestUnlockKeyboardDelegate;
        
        public _IJHTestEvents_OnGuiProcessStateChangedEventHandler m_OnGuiProcessStateChangedDelegate;
        
        public _IJHTestEvents_OnGuiProcessGotFocusEventHandler m_OnGuiProcessGotFocusDelegate;
        
        /// <summary>
        /// Set to zero by the constructor; nothing in this class changes it afterwards.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        ///Das RequestUnlockKeyboard-Ereignis.
        ///</summary>
        public void OnRequestUnlockKeyboard() {
            // Invoking a null delegate would throw NullReferenceException, so an event with no
            // handler attached is dropped silently.
            if ((this.m_OnRequestUnlockKeyboardDelegate != null)) {
                this.m_OnRequestUnlockKeyboardDelegate();
            }
        }
        
        /// <summary>
        ///Das GuiProcessStateChanged-Ereignis.
        ///</summary>
        public void OnGuiProcessStateChanged(string guiProcess, string state) {
            // Both strings go to the handler exactly as received, including null or empty values;
            // no check is made here.
            if ((this.m_OnGuiProcessStateChangedDelegate != null)) {
                this.m_OnGuiProcessStateChangedDelegate(guiProcess, state);
            }
        }
        
        /// <summary>
        ///Das GuiProcessGotFocus-Ereignis.
        ///</summary>
        public void OnGuiProcessGotFocus(string guiProcess) {
            if ((this.m_OnGuiProcessGotFocusDelegate != null)) {
                this.m_OnGuiProcessGotFocusDelegate(guiProcess);
            }
        }
        
        /// <summary>
        /// Internal, so only code in this assembly can create a sink. A new sink has no handlers,
        /// so every event is ignored until a delegate field is assigned.
        /// </summary>
        internal _IJHTestEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnRequestUnlockKeyboardDelegate = null;
            this.m_OnGuiProcessStateChangedDelegate = null;
            this.m_OnGuiProcessGotFocusDelegate = null;
        }
    }
    
    /// <summary>
    ///Die EventInterface JHMachineEvents2 eines COM-Objekts.
    ///</summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IJHMachineEvents2_SinkHelper : _IJHMachineEvents2 {
        
        /// <summary>
        /// This is the only handler slot in this sink, so StateChanged is the one event it can
        /// forward.
        /// </summary>
        public _IJHMachineEvents2_OnStateChangedEventHandler m_OnStateChangedDelegate;
        
        /// <summary>
        /// Holds zero after construction and is not touched by the rest of this class.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        ///Das StateChanged-Ereignis.
        ///</summary>
        public void OnStateChanged(AlroNix.DNC_EVT_STATE state) {
            // The DNC_EVT_STATE value passes through unchanged; no range or validity check happens
            // here.
            if ((this.m_OnStateChangedDelegate != null)) {
                this.m_OnStateChangedDelegate(state);
            }
        }
        
        /// <summary>
        /// Starts with no handler, so StateChanged calls do nothing until m_OnStateChangedDelegate
        /// is set.
        /// </summary>
        internal _IJHMachineEvents2_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnStateChangedDelegate = null;
        }
    }
    
    /// <summary>
    ///Die DispInterface JHTestEvents eines COM-Objekts.
    ///</summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _DJHTestEvents_SinkHelper : _DJHTestEvents {
        
        /// <summary>
        /// This sink mirrors _IJHTestEvents_SinkHelper but implements the dispatch-interface form,
        /// so it has its own delegate types for the same three events.
        /// </summary>
        public _DJHTestEvents_OnRequestUnlockKeyboardEventHandler m_OnRequestUnlockKeyboardDelegate;
        
        public _DJHTestEvents_OnGuiProcessStateChangedEventHandler m_OnGuiProcessStateChangedDelegate;
        
        public _DJHTestEvents_OnGuiProcessGotFocusEventHandler m_OnGuiProcessGotFocusDelegate;
        
        public int m_dwCookie;
        
        /// <summary>
        ///Das RequestUnlockKeyboard-Ereignis.
        ///</summary>
        public void OnRequestUnlockKeyboard() {
            // As in the other sinks, a missing handler makes this call a no-op instead of
            // throwing.
            if ((this.m_OnRequestUnlockKeyboardDelegate != null)) {
                this.m_OnRequestUnlockKeyboardDelegate();
            }
        }
        
        /// <summary>
        ///Das GuiProcessStateChanged-Ereignis.
        ///</summary>
        public void OnGuiProcessStateChanged(string guiProcess, string state) {
            if ((this.m_OnGuiProcessStateChangedDelegate != null)) {
                this.m_OnGuiProcessStateChangedDelegate(guiProcess, state);
            }
        }
        
        /// <summary>
        ///Das GuiProcessGotFocus-Ereignis.
        ///</summary>
        public void OnGuiProcessGotFocus(string guiProcess) {
            // Forwards guiProcess unchanged, including null.
            if ((this.m_OnGuiProcessGotFocusDelegate != null)) {
                this.m_OnGuiProcessGotFocusDelegate(guiProcess);
            }
        }
        
        /// <summary>
        /// Like the other constructors, this gives a sink with a zero cookie and all three handler
        /// fields null.
        /// </summary>
        internal _DJHTestEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnRequestUnlockKeyboardDelegate = null;
            this.m_OnGuiProcessStateChangedDelegate = null;
            this.m_OnGuiProcessGotFocusDelegate = null;
        }
    }
}
