/*
 * Declares a dispatch COM event interface with a single notification that reports the outcome of
 * creating a service file.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;

    /// <summary>
    /// dispinterface _DJHDiagnosticsEvents
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("D8ADD783-52CE-4A50-AECA-A5A6E3BE5A3D")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DJHDiagnosticsEvents {
        
        /// <summary>
        /// result is marshaled as an HRESULT, where zero or positive means success and a negative
        /// value is a failure code. DispId 1 must stay fixed for late-bound calls.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnServiceFileCreated([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Error)] int result);
    }
}
