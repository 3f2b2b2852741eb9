/*
 * Declares an IUnknown-based COM event interface with one vtable method that reports service file
 * creation.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("342F1196-02DA-4126-A27E-EEA70F92085E")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIUnknown)]
    public interface _IJHDiagnosticsEvents {
        
        /// <summary>
        /// result marshals as an HRESULT, where a negative value signals failure and zero or
        /// positive signals success.
        /// </summary>
        void OnServiceFileCreated([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Error)] int result);
    }
}
