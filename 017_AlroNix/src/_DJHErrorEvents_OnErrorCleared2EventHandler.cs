/*
 * Declares a handler delegate that receives the cleared error as one JHErrorEntry interface
 * pointer, matching OnErrorCleared2.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHErrorEvents_OnErrorCleared2EventHandler([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] JHErrorEntry pErrorEntry);
}
