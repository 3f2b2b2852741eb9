/*
 * Declares a handler delegate that receives one JHRemoteErrorEntry interface pointer, matching
 * OnRemoveRequest on the remote error event interface.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHRemoteErrorEvents_OnRemoveRequestEventHandler([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] JHRemoteErrorEntry pRemoteErrorEntry);
}
