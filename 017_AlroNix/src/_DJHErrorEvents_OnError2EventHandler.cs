/*
 * Declares a handler delegate that receives one JHErrorEntry interface pointer, matching OnError2
 * on the error event interface.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHErrorEvents_OnError2EventHandler([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] JHErrorEntry pErrorEntry);
}
