/*
 * Declares a handler delegate whose single parameter carries the new DNC_MODE value to
 * subscribers.
 */
namespace AlroNix {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DJHAutomaticEvents_OnDncModeChangedEventHandler([System.Runtime.InteropServices.In()] DNC_MODE newDncMode);
}
