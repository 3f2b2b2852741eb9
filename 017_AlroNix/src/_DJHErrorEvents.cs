/*
 * Declares the dispatch COM event interface for error reporting, with two pairs of raise and clear
 * notifications. The older pair passes error details as separate values, while the newer pair
 * passes one JHErrorEntry object instead. Handlers are bound through the four fixed DispIds.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;

    /// <summary>
    /// dispinterface _DJHErrorEvents
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("114F372C-3BB4-4D37-8C08-C3194CB7E466")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DJHErrorEvents {
        
        /// <summary>
        /// Error text arrives as a BSTR converted to a string, and lChannel carries the channel
        /// number alongside the error's group, number and class.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnError(
                    [System.Runtime.InteropServices.InAttribute()] DNC_ERROR_GROUP errorGroup, 
                    [System.Runtime.InteropServices.InAttribute()] int lErrorNumber, 
                    [System.Runtime.InteropServices.InAttribute()] DNC_ERROR_CLASS errorClass, 
                    [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrError, 
                    [System.Runtime.InteropServices.InAttribute()] int lChannel);
        
        /// <summary>
        /// Carries only the error number and channel, with no group, class or text.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnErrorCleared(
                    [System.Runtime.InteropServices.InAttribute()] int lErrorNumber, 
                    [System.Runtime.InteropServices.InAttribute()] int lChannel);
        
        /// <summary>
        /// Passes the whole error as one COM interface pointer instead of separate values. DispIds
        /// 3 and 4 follow the older two.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnError2([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] JHErrorEntry pErrorEntry);
        
        /// <summary>
        /// Receives the cleared error as the same JHErrorEntry interface type that OnError2 uses.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void OnErrorCleared2([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] JHErrorEntry pErrorEntry);
    }
}
