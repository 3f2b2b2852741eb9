/*
 * Declares a handler delegate that receives the HRESULT of service file creation as an int,
 * matching OnServiceFileCreated.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHDiagnosticsEvents_OnServiceFileCreatedEventHandler([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Error)] int result);
}
