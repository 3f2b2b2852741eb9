/*
 * Declares an IUnknown-based COM event interface whose single method has no parameters and
 * occupies the first vtable slot after the IUnknown methods.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("70676A76-4993-43F4-95AB-81363DDB6C6E")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIUnknown)]
    public interface _IJHAxesPositionStreamingEvents {
        
        void OnAxesPositionsAvailable();
    }
}
