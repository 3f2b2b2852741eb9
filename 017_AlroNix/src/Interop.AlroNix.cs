/*
 * Four sealed sink classes each receive one group of event callbacks and pass every call straight
 * on to a matching public delegate field. Each callback method checks its own field and does
 * nothing when it is null, so a callback with no handler assigned is dropped silently. Handlers
 * are attached by assigning the delegate fields directly, and each field can be set on its own.
 * The internal constructors start every sink with all delegates null and m_dwCookie at 0. None of
 * the classes queues, filters or changes the arguments.
 */
using System;
using System.Runtime.InteropServices;
namespace AlroNix {
    /// <summary>
    /// FHidden marks the type as hidden in type-library browsing, and ClassInterfaceType.None means
    /// COM clients see only the implemented event interface, not a generated class interface.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _DJHRemoteErrorEvents_SinkHelper : _DJHRemoteErrorEvents {
        
        /// <summary>
        /// Set to 0 by the constructor and never read or written elsewhere in this class, so any
        /// meaning it has comes from code that holds the sink.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// While null, every OnRemoveRequest call is ignored; assigning a delegate makes later
        /// calls reach it.
        /// </summary>
        public _DJHRemoteErrorEvents_OnRemoveRequestEventHandler m_OnRemoveRequestDelegate;
        
        public void OnRemoveRequest(JHRemoteErrorEntry entry) {
            if ((this.m_OnRemoveRequestDelegate != null)) {
                this.m_OnRemoveRequestDelegate(entry);
            }
        }
        
        /// <summary>
        /// Being internal, only code in this assembly can create the sink, and a new instance
        /// ignores callbacks until a delegate is assigned.
        /// </summary>
        internal _DJHRemoteErrorEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnRemoveRequestDelegate = null;
        }
    }
    
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IJHAutomaticEvents3_SinkHelper : _IJHAutomaticEvents3 {
        
        public int m_dwCookie;
        
        public _IJHAutomaticEvents_OnProgramStatusChangedEventHandler m_OnProgramStatusChangedDelegate;
        
        public _IJHAutomaticEvents_OnDncModeChangedEventHandler m_OnDncModeChangedDelegate;
        
        public _IJHAutomaticEvents2_OnExecutionMessageEventHandler m_OnExecutionMessageDelegate;
        
        public _IJHAutomaticEvents2_OnProgramChangedEventHandler m_OnProgramChangedDelegate;
        
        public _IJHAutomaticEvents2_OnToolChangedEventHandler m_OnToolChangedDelegate;
        
        public _IJHAutomaticEvents3_OnExecutionModeChangedEventHandler m_OnExecutionModeChangedDelegate;
        
        public void OnProgramStatusChanged(DNC_EVT_PROGRAM programEvent) {
            if ((this.m_OnProgramStatusChangedDelegate != null)) {
                this.m_OnProgramStatusChangedDelegate(programEvent);
            }
        }
        
        public void OnDncModeChanged(DNC_MODE mode) {
            if ((this.m_OnDncModeChangedDelegate != null)) {
                this.m_OnDncModeChangedDelegate(mode);
            }
        }
        
        /// <summary>
        /// value is typed as object and is passed on without any inspection or conversion.
        /// </summary>
        public void OnExecutionMessage(int channel, object value, string message) {
            if ((this.m_OnExecutionMessageDelegate != null)) {
                this.m_OnExecutionMessageDelegate(channel, value, message);
            }
        }
        
        public void OnProgramChanged(int channel, System.DateTime timeStamp, string programName) {
            if ((this.m_OnProgramChangedDelegate != null)) {
                this.m_OnProgramChangedDelegate(channel, timeStamp, programName);
            }
        }
        
        /// <summary>
        /// Arguments reach the delegate in the same order they arrive, with toolOut before toolIn
        /// and timeStamp last.
        /// </summary>
        public void OnToolChanged(int channel, IJHToolId toolOut, IJHToolId toolIn, System.DateTime timeStamp) {
            if ((this.m_OnToolChangedDelegate != null)) {
                this.m_OnToolChangedDelegate(channel, toolOut, toolIn, timeStamp);
            }
        }
        
        public void OnExecutionModeChanged(int channel, DNC_EXEC_MODE mode) {
            if ((this.m_OnExecutionModeChangedDelegate != null)) {
                this.m_OnExecutionModeChangedDelegate(channel, mode);
            }
        }
        
        internal _IJHAutomaticEvents3_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnProgramStatusChangedDelegate = null;
            this.m_OnDncModeChangedDelegate = null;
            this.m_OnExecutionMessageDelegate = null;
            this.m_OnProgramChangedDelegate = null;
            this.m_OnToolChangedDelegate = null;
            this.m_OnExecutionModeChangedDelegate = null;
        }
    }
    
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _DJHDiagnosticsEvents_SinkHelper : _DJHDiagnosticsEvents {
        
        public int m_dwCookie;
        
        public _DJHDiagnosticsEvents_OnServiceFileCreatedEventHandler m_OnServiceFileCreatedDelegate;
        
        /// <summary>
        /// The int result is forwarded as is; this class does not interpret it.
        /// </summary>
        public void OnServiceFileCreated(int result) {
            if ((this.m_OnServiceFileCreatedDelegate != null)) {
                this.m_OnServiceFileCreatedDelegate(result);
            }
        }
        
        internal _DJHDiagnosticsEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnServiceFileCreatedDelegate = null;
        }
    }
    
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IJHErrorEvents_SinkHelper : _IJHErrorEvents {
        
        public int m_dwCookie;
        
        /// <summary>
        /// Both delegate types carry a _2 suffix, and their signatures must match OnError and
        /// OnErrorCleared exactly for these forwarding calls to compile.
        /// </summary>
        public _IJHErrorEvents_OnErrorEventHandler_2 m_OnErrorDelegate;
        
        public _IJHErrorEvents_OnErrorClearedEventHandler_2 m_OnErrorClearedDelegate;
        
        public void OnError(DNC_ERROR_GROUP errorGroup, int errorNumber, DNC_ERROR_CLASS errorClass, string errorText, int channel) {
            if ((this.m_OnErrorDelegate != null)) {
                this.m_OnErrorDelegate(errorGroup, errorNumber, errorClass, errorText, channel);
            }
        }
        
        /// <summary>
        /// The cleared notification carries only the error number and channel, so a handler must
        /// match it to an earlier OnError report using those two values alone.
        /// </summary>
        public void OnErrorCleared(int errorNumber, int channel) {
            if ((this.m_OnErrorClearedDelegate != null)) {
                this.m_OnErrorClearedDelegate(errorNumber, channel);
            }
        }
        
        internal _IJHErrorEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnErrorDelegate = null;
            this.m_OnErrorClearedDelegate = null;
        }
    }
}
