/*
 * Declares a handler delegate with no parameters, matching OnTracingAborted.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHTraceEvents_OnTracingAbortedEventHandler();
}
