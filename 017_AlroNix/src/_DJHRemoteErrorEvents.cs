/*
 * Declares a dispatch COM event interface with one notification that carries a JHRemoteErrorEntry
 * object.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;

    /// <summary>
    /// dispinterface _DJHRemoteErrorEvents
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("77F61218-C4AB-4FAC-BB65-59D84F4AD58B")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DJHRemoteErrorEvents {
        
        /// <summary>
        /// The entry arrives as a COM interface pointer. The interface GUID and DispId 1 must stay
        /// unchanged for the event source to bind and invoke this method over IDispatch.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnRemoveRequest([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] JHRemoteErrorEntry pRemoteErrorEntry);
    }
}
