/*
 * Declares a dispatch COM event interface with two trace notifications that take no parameters,
 * one for available data and one for an aborted trace.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;

    /// <summary>
    /// dispinterface _DJHTraceEvents
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("9DB07D6E-4171-4269-A4E1-21A209174E36")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DJHTraceEvents {
        
        /// <summary>
        /// Passes no data, so the trace data itself is not part of this call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnTraceDataAvailable();
        
        /// <summary>
        /// Uses DispId 2 and, like DispId 1, passes no reason for the abort.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnTracingAborted();
    }
}
