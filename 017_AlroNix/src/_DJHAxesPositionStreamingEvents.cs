/*
 * Declares a dispatch-only COM event interface with one notification that has no parameters, so a
 * handler gets no position values in the call itself.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;

    /// <summary>
    /// dispinterface _DJHAxesPositionStreamingEvents
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("1DA2EA3A-F2A9-4CB2-A253-63151ECA13FA")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DJHAxesPositionStreamingEvents {
        
        /// <summary>
        /// DispId 1 is how this method is named over IDispatch, so changing the number breaks
        /// late-bound delivery.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnAxesPositionsAvailable();
    }
}
