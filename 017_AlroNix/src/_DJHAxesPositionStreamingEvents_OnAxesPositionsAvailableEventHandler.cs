/*
 * Declares a handler delegate with no parameters, matching OnAxesPositionsAvailable on the
 * dispatch interface.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHAxesPositionStreamingEvents_OnAxesPositionsAvailableEventHandler();
}
