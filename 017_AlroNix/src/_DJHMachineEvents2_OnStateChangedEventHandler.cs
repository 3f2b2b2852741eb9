/*
 * Declares a handler delegate that takes one DNC_EVT_STATE value, matching OnStateChanged; @event
 * escapes the keyword.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHMachineEvents2_OnStateChangedEventHandler([System.Runtime.InteropServices.In()] DNC_EVT_STATE @event);
}
